/*
 * Declares managed bindings for a COM audio library: a wave device controller for playback,
 * recording and format conversion, a wave format description, and a sound mixer with its device
 * list and per-line controls, plus the enums their properties use. Each method and property
 * declared here is marked for runtime implementation, so every call goes into the native object
 * through its vtable or IDispatch, and no managed state is kept in these types. The mixer exposes
 * device names through DeviceList, a current device through SelectDevice, and line controls
 * through PlaybackCtrls, RecordingCtrls and SelectControl. The wave controller hands out
 * IWaveFormat objects through PlaybackFormat and RecordFormat, and its stream conversion wraps
 * ConvertStreamWrite and ConvertStreamRead between ConvertStreamStart and ConvertStreamEnd.
 */
namespace WAVEEXCONTROLLib
{
    using System;
    using System.Collections;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Security.Permissions;

    /// <summary>
    /// Dual interface: calls may go through the vtable or through IDispatch, so member order and
    /// DispIds must both match the native type library and must not be reordered or renumbered.
    /// </summary>
    [ComImport, Guid("10A38D02-C2D0-4ACC-8DF6-5B75DBEAB211"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface IEnumMixerDevices : IEnumerable
    {
        /// <summary>
        /// DispId -4 is the standard COM enumerator slot; the custom marshaler wraps the native
        /// enumerator so foreach works over the device names without a separate copy.
        /// </summary>
        [DispId(-4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        new IEnumerator GetEnumerator();
        /// <summary>
        /// DispId 0 makes this the default member, so late-bound callers can index the object
        /// directly; the strings returned are device names.
        /// </summary>
        [DispId(0)]
        string this[[In] int Index] { [DispId(0), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }
        /// <summary>
        /// Read-only. Together with the DispId 0 indexer it lets a caller walk the names by index
        /// instead of through GetEnumerator.
        /// </summary>
        [DispId(1)]
        int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1)] get; }
    }

    /// <summary>
    /// Holds the about box and the mixer properties the AxSoundMixer wrapper reads; events are
    /// reached through the coclass and its event source interface.
    /// </summary>
    [ComImport, Guid("8B7F97FD-5A5F-4E2B-B181-791A28B7852E"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ISoundMixer
    {
        /// <summary>
        /// DispId -552 is the standard COM about-box slot, so containers can invoke it without
        /// knowing this interface.
        /// </summary>
        [DispId(-552), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void AboutBox();
        /// <summary>
        /// Read-only, with no setter, so the device list cannot be replaced from managed code. The
        /// result comes back as an interface pointer, and the names it yields are BStr strings of
        /// the same kind that SelectDevice takes and returns.
        /// </summary>
        [DispId(1)]
        IEnumMixerDevices DeviceList { [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        /// <summary>
        /// Read-only, and paired with RecordingCtrls at DispId 0x11; both return the same
        /// enumerator interface type.
        /// </summary>
        [DispId(2)]
        IEnumMixerControls PlaybackCtrls { [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        /// <summary>
        /// BStr marshaling turns the managed string into a BSTR on set and back into a managed
        /// string on get, so the value is passed by content rather than by reference.
        /// </summary>
        [DispId(3)]
        string SelectDevice { [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: MarshalAs(UnmanagedType.BStr), In] set; }
        /// <summary>
        /// Takes and returns an IMixerControl. Channels, Type, Balance, Volume, Mute, Selected,
        /// IsPlayback, IsRecording and Feature on this interface share names with IMixerControl but
        /// use different DispIds (Channels is 5 here and 7 there), so late-bound callers must use
        /// the numbers of the interface they bound to.
        /// </summary>
        [DispId(4)]
        IMixerControl SelectControl { [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: MarshalAs(UnmanagedType.Interface), In] set; }
        /// <summary>
        /// Read-only count of channels, as a plain int.
        /// </summary>
        [DispId(5)]
        int Channels { [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; }
        /// <summary>
        /// Read-only, and kept apart from IsRecording, so both flags have to be read to classify
        /// the current line.
        /// </summary>
        [DispId(6)]
        bool IsPlayback { [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; }
        [DispId(7)]
        bool IsRecording { [DispId(7), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; }
        /// <summary>
        /// No member of this interface uses DispIds 8, 10 or 11, so any new member placed here must
        /// not take one of those numbers by accident. Test single bits of the result: a value of 5
        /// is CAN_VOLUME | CAN_SELECT, so Mute and Balance are not among the reported features.
        /// </summary>
        [ComAliasName("WAVEEXCONTROLLib.MIXER_FEATURE"), DispId(9)]
        MIXER_FEATURE Feature { [DispId(9), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: ComAliasName("WAVEEXCONTROLLib.MIXER_FEATURE")] get; }
        /// <summary>
        /// The 0x1000 bit of the result separates the two groups. For example, SRC_MICROPHONE is
        /// 0x1003, and 0x1003 &amp; 0x1000 is nonzero, so it is a source.
        /// </summary>
        [ComAliasName("WAVEEXCONTROLLib.MIXER_COMPONENTTYPE"), DispId(12)]
        MIXER_COMPONENTTYPE Type { [DispId(12), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: ComAliasName("WAVEEXCONTROLLib.MIXER_COMPONENTTYPE")] get; }
        /// <summary>
        /// A float, unlike Volume, which is an int; the two cannot be assigned to each other
        /// without a conversion.
        /// </summary>
        [DispId(13)]
        float Balance { [DispId(13), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [DispId(13), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
        /// <summary>
        /// Read-write int. Check CAN_VOLUME in Feature before relying on it.
        /// </summary>
        [DispId(14)]
        int Volume { [DispId(14), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [DispId(14), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
        /// <summary>
        /// Read-write bool. Check CAN_MUTE in Feature before relying on it.
        /// </summary>
        [DispId(15)]
        bool Mute { [DispId(15), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [DispId(15), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
        /// <summary>
        /// DispId 0x10 is 16 written in hex, so it directly follows Mute at 15.
        /// </summary>
        [DispId(0x10)]
        bool Selected { [DispId(0x10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [DispId(0x10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
        /// <summary>
        /// Declared last, at DispId 0x11, after Selected. Its vtable slot therefore comes after
        /// every other member, even though it pairs with PlaybackCtrls.
        /// </summary>
        [DispId(0x11)]
        IEnumMixerControls RecordingCtrls { [DispId(0x11), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    /// <summary>
    /// Members are declared in vtable order, not DispId order; inserting or moving a member here
    /// would shift every later vtable call.
    /// </summary>
    [ComImport, Guid("A56B53BD-C9A3-4C28-AF2A-7BB9DA97D2CF"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface IWaveExCtrl
    {
        /// <summary>
        /// Uses the same standard about-box DispId as ISoundMixer.AboutBox, so a container reaches
        /// either through the same number.
        /// </summary>
        [DispId(-552), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void AboutBox();
        /// <summary>
        /// Read-write int with no range checks on the managed side; any value is passed to the
        /// native object as is.
        /// </summary>
        [DispId(1)]
        int PlayBufferLength { [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
        /// <summary>
        /// Read-write int with no range checks on the managed side, like PlayBufferLength.
        /// </summary>
        [DispId(2)]
        int RecordBufferLength { [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
        /// <summary>
        /// Forms a pair with RecordFormatID at DispId 4. The playback equivalents, PlayFormatName
        /// at 0x34 and PlayFormatID at 0x2b, sit far apart in the vtable.
        /// </summary>
        [DispId(3)]
        string RecordFormatName { [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: MarshalAs(UnmanagedType.BStr), In] set; }
        [DispId(4)]
        string RecordFormatID { [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: MarshalAs(UnmanagedType.BStr), In] set; }
        /// <summary>
        /// Selects the output device by name. WaveOutDeviceID at 0x18 is the separate int-based
        /// property for the same side.
        /// </summary>
        [DispId(5)]
        string WaveOutDevice { [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: MarshalAs(UnmanagedType.BStr), In] set; }
        /// <summary>
        /// Selects the input device by name. WaveInDeviceID at 0x17 is the int-based counterpart.
        /// </summary>
        [DispId(6)]
        string WaveInDevice { [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: MarshalAs(UnmanagedType.BStr), In] set; }
        /// <summary>
        /// Read-only. Used with WaveOutGetDeviceName, which takes an int DeviceID, to list output
        /// devices.
        /// </summary>
        [DispId(7)]
        int WaveOutNumDevs { [DispId(7), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; }
        /// <summary>
        /// Read-only. Used with WaveInGetDeviceName to list input devices.
        /// </summary>
        [DispId(8)]
        int WaveInNumDevs { [DispId(8), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; }
        /// <summary>
        /// The returned BSTR is converted to a managed string by the marshaler, which then releases
        /// the native copy, so the caller owns no native memory afterwards.
        /// </summary>
        [DispId(9), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string WaveInGetDeviceName(int DeviceID);
        /// <summary>
        /// Same shape as WaveInGetDeviceName, but for the output side at DispId 10.
        /// </summary>
        [DispId(10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string WaveOutGetDeviceName(int DeviceID);
        /// <summary>
        /// An empty SaveFileName is the default when the argument is omitted.
        /// </summary>
        [DispId(11), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Record([In, MarshalAs(UnmanagedType.BStr), Optional, DefaultParameterValue("")] string SaveFileName);
        /// <summary>
        /// An empty OpenFileName is the default when the argument is omitted.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(12)]
        bool Play([MarshalAs(UnmanagedType.BStr), Optional, DefaultParameterValue(""), In] string OpenFileName);
        /// <summary>
        /// No member here sets PreserveSig. A failing HRESULT from this or any other call is
        /// therefore thrown as an exception rather than returned, and bool results such as Play and
        /// Record carry only the method's own return value.
        /// </summary>
        [DispId(13), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void PlayStop();
        /// <summary>
        /// The recording counterpart of PlayStop. It takes no arguments and returns nothing.
        /// </summary>
        [DispId(14), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void RecordStop();
        /// <summary>
        /// There is no setter, so the playback format can only be changed through the IWaveFormat
        /// object this returns or through PlayFormatName and PlayFormatID.
        /// </summary>
        [DispId(15)]
        IWaveFormat PlaybackFormat { [DispId(15), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        /// <summary>
        /// Read-only like PlaybackFormat; the recording side can also be set through
        /// RecordFormatName and RecordFormatID.
        /// </summary>
        [DispId(0x10)]
        IWaveFormat RecordFormat { [DispId(0x10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        [DispId(0x11)]
        bool ReserveProp3 { [DispId(0x11), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [DispId(0x11), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
        /// <summary>
        /// Pausing is done by assigning this bool rather than by calling a method. Reading it back
        /// returns the native object's current value.
        /// </summary>
        [DispId(0x12)]
        bool PlayPaused { [DispId(0x12), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [DispId(0x12), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
        /// <summary>
        /// Same pattern as PlayPaused, but for recording.
        /// </summary>
        [DispId(0x13)]
        bool RecordPaused { [DispId(0x13), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [DispId(0x13), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
        /// <summary>
        /// DispId 20 is 0x14 written in decimal, so it falls between RecordPaused at 0x13 and
        /// WaveInBuffer at 0x15.
        /// </summary>
        [DispId(20)]
        int PlayVolume { [DispId(20), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [DispId(20), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
        /// <summary>
        /// Returned as a VARIANT boxed into object, so check its runtime type before casting. There
        /// is no setter; SetWaveOutBuffer is the separate path for output data.
        /// </summary>
        [DispId(0x15)]
        object WaveInBuffer { [DispId(0x15), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; }
        /// <summary>
        /// DispId 0x16 is skipped between WaveInBuffer and this member, so the numbers are not
        /// contiguous.
        /// </summary>
        [DispId(0x17)]
        int WaveInDeviceID { [DispId(0x17), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [DispId(0x17), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
        /// <summary>
        /// The int counterpart of WaveOutDevice; both address the output device through different
        /// types.
        /// </summary>
        [DispId(0x18)]
        int WaveOutDeviceID { [DispId(0x18), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [DispId(0x18), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
        /// <summary>
        /// One of four read-write BStr strings, together with AboutLicenseKey, AboutLicenseType and
        /// AboutVersion at 0x33.
        /// </summary>
        [DispId(0x19)]
        string AboutUserName { [DispId(0x19), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [DispId(0x19), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: MarshalAs(UnmanagedType.BStr), In] set; }
        [DispId(0x1a)]
        string AboutLicenseKey { [DispId(0x1a), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [DispId(0x1a), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: MarshalAs(UnmanagedType.BStr), In] set; }
        [DispId(0x1b)]
        string AboutLicenseType { [DispId(0x1b), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [DispId(0x1b), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: MarshalAs(UnmanagedType.BStr), In] set; }
        /// <summary>
        /// BufferData travels as a VARIANT, so a managed byte array is passed as a SAFEARRAY;
        /// BufferSize tells the native side how many bytes of it to use.
        /// </summary>
        [DispId(0x1c), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int SetWaveOutBuffer([MarshalAs(UnmanagedType.Struct)] object BufferData, int BufferSize);
        /// <summary>
        /// Both file names are BStr by value and travel in one direction only. The bool result is
        /// the method's return value, while HRESULT failures surface as exceptions.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x1d)]
        bool ConvertFile([MarshalAs(UnmanagedType.BStr)] string InputFileName, [MarshalAs(UnmanagedType.BStr)] string OutputFileName);
        /// <summary>
        /// DispId 30 is 0x1e written in decimal, following ConvertFile at 0x1d.
        /// </summary>
        [DispId(30)]
        int RecordTimeOut { [DispId(30), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [DispId(30), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
        /// <summary>
        /// Hidden from type browsers; Receiver and pCBFun are plain 32-bit ints, so any pointer
        /// passed here only fits a 32-bit process.
        /// </summary>
        [DispId(0x1f), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void SetReDirect(int Receiver, int pCBFun);
        /// <summary>
        /// Read-only VARIANT, so the object's runtime type is decided by the native side and must
        /// be checked before use.
        /// </summary>
        [DispId(0x20)]
        object ControlInterface { [DispId(0x20), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; }
        /// <summary>
        /// Read-only, unlike PlayPosition below, which also has a setter.
        /// </summary>
        [DispId(0x21)]
        int PlayTotalSamples { [DispId(0x21), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; }
        /// <summary>
        /// Read-write int at 0x22. Its value is passed to and from the native object without any
        /// managed range check.
        /// </summary>
        [DispId(0x22)]
        int PlayPosition { [DispId(0x22), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [DispId(0x22), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
        /// <summary>
        /// Hidden like SetReDirect, with the same 32-bit width for its pointer-like arguments;
        /// phWnd is passed by reference so the native side can write a window handle back.
        /// </summary>
        [TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x23)]
        void SetDestination(int Receiver, int pCBFun, ref int phWnd);
        /// <summary>
        /// Read-only status flag. Stopping is done with PlayStop; there is no setter.
        /// </summary>
        [DispId(0x24)]
        bool IsPlaying { [DispId(0x24), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; }
        /// <summary>
        /// Read-only status flag for the recording side, stopped with RecordStop. It is a separate
        /// member from ISoundMixer.IsRecording.
        /// </summary>
        [DispId(0x25)]
        bool IsRecording { [DispId(0x25), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; }
        /// <summary>
        /// A float, like the mixer Balance properties, while PlayVolume is an int.
        /// </summary>
        [DispId(0x26)]
        float Amplification { [DispId(0x26), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [DispId(0x26), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
        [DispId(0x27)]
        int ReserveProp1 { [DispId(0x27), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [DispId(0x27), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
        [DispId(40)]
        int ReserveProp2 { [DispId(40), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [DispId(40), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
        /// <summary>
        /// Read-write bool at 0x29. It is set like any other property; there is no dedicated
        /// method.
        /// </summary>
        [DispId(0x29)]
        bool SynchronizeEvents { [DispId(0x29), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [DispId(0x29), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
        [DispId(0x2a)]
        string ReserveProp4 { [DispId(0x2a), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [DispId(0x2a), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: MarshalAs(UnmanagedType.BStr), In] set; }
        /// <summary>
        /// Forms a pair with PlayFormatName at 0x34. Both are BStr strings, matching RecordFormatID
        /// and RecordFormatName.
        /// </summary>
        [DispId(0x2b)]
        string PlayFormatID { [DispId(0x2b), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [DispId(0x2b), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: MarshalAs(UnmanagedType.BStr), In] set; }
        /// <summary>
        /// Stream conversion runs in a Start, Write/Read, End sequence; Write and Read belong
        /// between this call and ConvertStreamEnd.
        /// </summary>
        [DispId(0x2c), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ConvertStreamStart();
        /// <summary>
        /// Takes no arguments and returns nothing. Write and Read calls belong before it, and each
        /// conversion session therefore ends with this call.
        /// </summary>
        [DispId(0x2d), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ConvertStreamEnd();
        /// <summary>
        /// Offset and Count select a slice of RawData, which is marshaled as a VARIANT holding the
        /// data.
        /// </summary>
        [DispId(0x2e), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int ConvertStreamWrite([MarshalAs(UnmanagedType.Struct)] object RawData, int Offset, int Count);
        /// <summary>
        /// Both RawData and Count are in/out, so the native side can replace the buffer and report
        /// how many bytes it actually produced; read Count after the call, not before.
        /// </summary>
        [DispId(0x2f), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int ConvertStreamRead([MarshalAs(UnmanagedType.Struct), In, Out] ref object RawData, int Offset, [In, Out] ref int Count);
        /// <summary>
        /// Every source is passed in the single SrcFileList string rather than as an array, so the
        /// caller must pack all names into it.
        /// </summary>
        [DispId(0x30), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void CombineWaveFiles([MarshalAs(UnmanagedType.BStr)] string OutputFile, [MarshalAs(UnmanagedType.BStr)] string SrcFileList);
        /// <summary>
        /// The DispIds jump from CombineWaveFiles at 0x30 to 0x33 here, leaving 0x31 and 0x32
        /// unused.
        /// </summary>
        [DispId(0x33)]
        string AboutVersion { [DispId(0x33), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [DispId(0x33), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: MarshalAs(UnmanagedType.BStr), In] set; }
        /// <summary>
        /// The last member at 0x34, so it has the last vtable slot; any new member has to be
        /// appended after it to keep the earlier slots in place.
        /// </summary>
        [DispId(0x34)]
        string PlayFormatName { [DispId(0x34), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [DispId(0x34), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: MarshalAs(UnmanagedType.BStr), In] set; }
    }

    /// <summary>
    /// Describes one wave format. The numeric properties are separately settable, so a caller who
    /// sets them one by one is responsible for keeping them consistent; for example 44100 samples
    /// per second, 16 bits and 2 channels give a BlockAlign of 4 and 176400 average bytes per
    /// second.
    /// </summary>
    [ComImport, Guid("C83CA30F-9258-4AC6-B163-CBD48E8348AD"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface IWaveFormat
    {
        /// <summary>
        /// Read-only string at DispId 1.
        /// </summary>
        [DispId(1)]
        string CodeName { [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }
        /// <summary>
        /// Read-only string, like CodeName; neither can be set from managed code.
        /// </summary>
        [DispId(2)]
        string FormatDetail { [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }
        /// <summary>
        /// For PCM this is SamplesPerSec × BlockAlign. For 8000 samples per second with 16-bit
        /// mono, the BlockAlign of 2 gives 16000.
        /// </summary>
        [DispId(3)]
        int AvgBytesPerSec { [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
        /// <summary>
        /// Must stay consistent with BlockAlign: 8 bits with 2 channels gives a BlockAlign of 2 × 8
        /// / 8 = 2.
        /// </summary>
        [DispId(4)]
        int BitsPerSample { [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(4)] [param: In] set; }
        /// <summary>
        /// For PCM this is Channels × BitsPerSample / 8. For 16-bit stereo that is 2 × 16 / 8 = 4,
        /// and AvgBytesPerSec has to be updated whenever it changes.
        /// </summary>
        [DispId(5)]
        int BlockAlign { [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
        /// <summary>
        /// 1 for mono and 2 for stereo, matching the Mono and Stereo variants named in
        /// WAVEFORMAT_INDEX.
        /// </summary>
        [DispId(6)]
        int Channels { [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
        /// <summary>
        /// Changing this alone leaves AvgBytesPerSec unchanged. For example, moving from 8000 to
        /// 11025 with a BlockAlign of 2 needs AvgBytesPerSec to change from 16000 to 22050.
        /// </summary>
        [DispId(7)]
        int SamplesPerSec { [DispId(7), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [DispId(7), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
        /// <summary>
        /// Marshaled as a VARIANT, so the value's runtime type is set by the native side.
        /// </summary>
        [DispId(9)]
        object FormatID { [DispId(9), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: MarshalAs(UnmanagedType.Struct), In] set; [DispId(9), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; }
        /// <summary>
        /// Takes no arguments and returns nothing. Read the properties back afterwards to see the
        /// values it left.
        /// </summary>
        [DispId(12), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ResetDefault();
        /// <summary>
        /// The misspelled name matches the type library and has to stay as written for binding to
        /// work.
        /// </summary>
        [DispId(13)]
        bool IsVaild { [DispId(13), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; }
        /// <summary>
        /// When Caption is omitted, the default string in DefaultParameterValue is supplied. The
        /// bool result is the dialog method's return value.
        /// </summary>
        [DispId(14), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool ShowSelectionDialog([Optional, DefaultParameterValue("Wave format selection"), MarshalAs(UnmanagedType.BStr), In] string Caption);
        /// <summary>
        /// Write-only: there is no getter, so the chosen index cannot be read back through this
        /// property.
        /// </summary>
        [DispId(15), ComAliasName("WAVEEXCONTROLLib.WAVEFORMAT_INDEX")]
        WAVEFORMAT_INDEX FormatIndex { [DispId(15), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In, ComAliasName("WAVEEXCONTROLLib.WAVEFORMAT_INDEX")] set; }
        /// <summary>
        /// Hidden; an int-sized value, so if it carries an address it only fits a 32-bit process.
        /// </summary>
        [DispId(0x10)]
        int WaveFormatEx { [TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(0x10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [DispId(0x10), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
        /// <summary>
        /// The setter is declared before the getter, as with FormatID and FormatTag, so the
        /// accessors keep their order in the vtable.
        /// </summary>
        [ComAliasName("WAVEEXCONTROLLib.CHANNEL_OPTION"), DispId(0x11)]
        CHANNEL_OPTION ChannelOpt { [DispId(0x11), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In, ComAliasName("WAVEEXCONTROLLib.CHANNEL_OPTION")] set; [DispId(0x11), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: ComAliasName("WAVEEXCONTROLLib.CHANNEL_OPTION")] get; }
        /// <summary>
        /// DataLen is the byte length of the audio payload that the returned header describes.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x12)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object GetRIFFHeader(int DataLen);
        /// <summary>
        /// Declared after GetRIFFHeader even though its DispId is lower, because vtable position
        /// follows declaration order.
        /// </summary>
        [DispId(8)]
        int FormatTag { [DispId(8), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; [DispId(8), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; }
    }

    /// <summary>
    /// Each feature flag in Feature reports which of Volume, Mute, Selected and Balance this
    /// control supports.
    /// </summary>
    [ComImport, Guid("11CF118E-C327-4570-B63C-0255055F0B60"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface IMixerControl
    {
        /// <summary>
        /// Read-only string at DispId 1.
        /// </summary>
        [DispId(1)]
        string Name { [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }
        /// <summary>
        /// Same enum as ISoundMixer.Type, but at DispId 2 rather than 12.
        /// </summary>
        [ComAliasName("WAVEEXCONTROLLib.MIXER_COMPONENTTYPE"), DispId(2)]
        MIXER_COMPONENTTYPE Type { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(2)] [return: ComAliasName("WAVEEXCONTROLLib.MIXER_COMPONENTTYPE")] get; }
        /// <summary>
        /// At DispId 3 here but 13 on ISoundMixer. Check CAN_BALANCE in Feature before relying on
        /// it.
        /// </summary>
        [DispId(3)]
        float Balance { [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
        /// <summary>
        /// At DispId 4 here but 14 on ISoundMixer, so late-bound code cannot share one number
        /// across both interfaces.
        /// </summary>
        [DispId(4)]
        int Volume { [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
        /// <summary>
        /// At DispId 5 here but 15 on ISoundMixer.
        /// </summary>
        [DispId(5)]
        bool Mute { [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
        /// <summary>
        /// Check CAN_SELECT in Feature before setting it. It is read-write, like Mute.
        /// </summary>
        [DispId(6)]
        bool Selected { [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(6)] [param: In] set; }
        /// <summary>
        /// Read-only. DispId 8 is not used by this interface, so the next member is at 9.
        /// </summary>
        [DispId(7)]
        int Channels { [DispId(7), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; }
        /// <summary>
        /// Read-only, kept apart from IsRecording at 10, so both flags must be read to classify the
        /// control.
        /// </summary>
        [DispId(9)]
        bool IsPlayback { [DispId(9), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; }
        /// <summary>
        /// DispId 11 is unused, so the last member, Feature, is at 12.
        /// </summary>
        [DispId(10)]
        bool IsRecording { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(10)] get; }
        /// <summary>
        /// A control that reports Feature 0 matches no named MIXER_FEATURE member and so offers
        /// none of the four capabilities.
        /// </summary>
        [ComAliasName("WAVEEXCONTROLLib.MIXER_FEATURE"), DispId(12)]
        MIXER_FEATURE Feature { [DispId(12), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: ComAliasName("WAVEEXCONTROLLib.MIXER_FEATURE")] get; }
    }

    [ComImport, ComSourceInterfaces("WAVEEXCONTROLLib._ISoundMixerEvents\0\0"), ClassInterface(ClassInterfaceType.None), Guid("697E4161-4CE4-44BC-B55F-1E9720093CB4"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class SoundMixerClass : ISoundMixer, SoundMixer, _ISoundMixerEvents_Event
    {
        /// <summary>
        /// extern with a runtime implementation: the call is forwarded to the COM object, not run
        /// as managed code.
        /// </summary>
        [DispId(-552), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void AboutBox();
        /// <summary>
        /// Same DispId, return type and marshaling as ISoundMixer.DeviceList. Calling through the
        /// class or through the interface reaches the same native member.
        /// </summary>
        [DispId(1)]
        public virtual extern IEnumMixerDevices DeviceList { [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        /// <summary>
        /// Mirrors ISoundMixer.PlaybackCtrls at DispId 2.
        /// </summary>
        [DispId(2)]
        public virtual extern IEnumMixerControls PlaybackCtrls { [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        /// <summary>
        /// Mirrors ISoundMixer.SelectDevice. BStr marshaling applies in both directions.
        /// </summary>
        [DispId(3)]
        public virtual extern string SelectDevice { [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: MarshalAs(UnmanagedType.BStr), In] set; }
        /// <summary>
        /// Mirrors ISoundMixer.SelectControl, taking and returning an IMixerControl.
        /// </summary>
        [DispId(4)]
        public virtual extern IMixerControl SelectControl { [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: MarshalAs(UnmanagedType.Interface), In] set; }
        /// <summary>
        /// Mirrors ISoundMixer.Channels at DispId 5; read-only.
        /// </summary>
        [DispId(5)]
        public virtual extern int Channels { [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; }
        /// <summary>
        /// Mirrors ISoundMixer.IsPlayback at DispId 6.
        /// </summary>
        [DispId(6)]
        public virtual extern bool IsPlayback { [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; }
        /// <summary>
        /// Mirrors ISoundMixer.IsRecording at DispId 7.
        /// </summary>
        [DispId(7)]
        public virtual extern bool IsRecording { [DispId(7), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; }
        /// <summary>
        /// Mirrors ISoundMixer.Feature at DispId 9, with the same ComAliasName for the enum.
        /// </summary>
        [ComAliasName("WAVEEXCONTROLLib.MIXER_FEATURE"), DispId(9)]
        public virtual extern MIXER_FEATURE Feature { [DispId(9), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: ComAliasName("WAVEEXCONTROLLib.MIXER_FEATURE")] get; }
        /// <summary>
        /// Mirrors ISoundMixer.Type at DispId 12.
        /// </summary>
        [ComAliasName("WAVEEXCONTROLLib.MIXER_COMPONENTTYPE"), DispId(12)]
        public virtual extern MIXER_COMPONENTTYPE Type { [DispId(12), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: ComAliasName("WAVEEXCONTROLLib.MIXER_COMPONENTTYPE")] get; }
        /// <summary>
        /// Mirrors ISoundMixer.Balance at DispId 13.
        /// </summary>
        [DispId(13)]
        public virtual extern float Balance { [DispId(13), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [DispId(13), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
        /// <summary>
        /// Mirrors ISoundMixer.Volume at DispId 14.
        /// </summary>
        [DispId(14)]
        public virtual extern int Volume { [DispId(14), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [DispId(14), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
        /// <summary>
        /// Mirrors ISoundMixer.Mute at DispId 15.
        /// </summary>
        [DispId(15)]
        public virtual extern bool Mute { [DispId(15), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [DispId(15), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
        /// <summary>
        /// Mirrors ISoundMixer.Selected at DispId 0x10.
        /// </summary>
        [DispId(0x10)]
        public virtual extern bool Selected { [DispId(0x10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [DispId(0x10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
        /// <summary>
        /// Mirrors ISoundMixer.RecordingCtrls at DispId 0x11.
        /// </summary>
        [DispId(0x11)]
        public virtual extern IEnumMixerControls RecordingCtrls { [DispId(0x11), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        /// <summary>
        /// An extern event. Adding a handler makes the runtime connect a sink to the native
        /// object's source interface, named in ComSourceInterfaces, and removing it disconnects
        /// that sink.
        /// </summary>
        public virtual extern event _ISoundMixerEvents_OnControlChangeEventHandler OnControlChange;
        /// <summary>
        /// Wired in the same way as OnControlChange, through the same source interface.
        /// </summary>
        public virtual extern event _ISoundMixerEvents_OnLineChangeEventHandler OnLineChange;
    }

    /// <summary>
    /// Destination types start at 0 and source types at 0x1000, so testing bit 0x1000 tells a
    /// source from a destination.
    /// </summary>
    public enum MIXER_COMPONENTTYPE
    {
        /// <summary>
        /// Zero is the default of any enum, so an unassigned MIXER_COMPONENTTYPE variable reads as
        /// DST_UNDEFINED.
        /// </summary>
        DST_UNDEFINED = 0,
        DST_DIGITAL = 1,
        DST_LINE = 2,
        DST_MONITOR = 3,
        DST_SPEAKERS = 4,
        DST_HEADPHONES = 5,
        DST_TELEPHONE = 6,
        /// <summary>
        /// The destination values run 0 through 8 with no gaps.
        /// </summary>
        DST_WAVEIN = 7,
        DST_VOICEIN = 8,
        /// <summary>
        /// Masking with 0xFFF gives the position within the source group: 0x1003 &amp; 0xFFF = 3
        /// for SRC_MICROPHONE.
        /// </summary>
        SRC_UNDEFINED = 0x1000,
        SRC_DIGITAL = 0x1001,
        SRC_LINE = 0x1002,
        SRC_MICROPHONE = 0x1003,
        SRC_SYNTHESIZER = 0x1004,
        SRC_COMPACTDISC = 0x1005,
        SRC_TELEPHONE = 0x1006,
        SRC_PCSPEAKER = 0x1007,
        SRC_WAVEOUT = 0x1008,
        SRC_AUXILIARY = 0x1009,
        /// <summary>
        /// 0x100a is 0x1000 + 10, so the source values run 0x1000 through 0x100a with no gaps.
        /// </summary>
        SRC_ANALOG = 0x100a
    }

    /// <summary>
    /// Bit flags that can be combined; for example 1 | 2 = 3 means volume and mute. The value 8 is
    /// not used.
    /// </summary>
    public enum MIXER_FEATURE
    {
        /// <summary>
        /// There is no [Flags] attribute, so ToString on 3 gives "3" rather than the member names.
        /// No member is 0, so an empty set has no name.
        /// </summary>
        CAN_VOLUME = 1,
        CAN_MUTE = 2,
        CAN_SELECT = 4,
        /// <summary>
        /// 0x10 is 16, one bit above the unused 8.
        /// </summary>
        CAN_BALANCE = 0x10
    }

    /// <summary>
    /// Numbering starts at 4. The PCM entries come in groups of four per rate, in the order 8-bit
    /// mono, 8-bit stereo, 16-bit mono, 16-bit stereo, so (value - 4) % 4 picks the variant; for
    /// example 0x23 - 4 = 31, and 31 % 4 = 3 is 16-bit stereo.
    /// </summary>
    public enum WAVEFORMAT_INDEX
    {
        /// <summary>
        /// default(WAVEFORMAT_INDEX) is 0, which names no member, so an unassigned value is not a
        /// valid format.
        /// </summary>
        WF_PCM_8kHz8BitMono = 4,
        WF_PCM_8kHz8BitStereo = 5,
        WF_PCM_8kHz16BitMono = 6,
        WF_PCM_8kHz16BitStereo = 7,
        /// <summary>
        /// The 11 kHz group spans 8 through 11. (8 - 4) % 4 = 0 gives 8-bit mono.
        /// </summary>
        WF_PCM_11kHz8BitMono = 8,
        WF_PCM_11kHz8BitStereo = 9,
        WF_PCM_11kHz16BitMono = 10,
        WF_PCM_11kHz16BitStereo = 11,
        WF_PCM_12kHz8BitMono = 12,
        WF_PCM_12kHz8BitStereo = 13,
        WF_PCM_12kHz16BitMono = 14,
        WF_PCM_12kHz16BitStereo = 15,
        /// <summary>
        /// 0x10 is 16, and (16 - 4) % 4 = 0 gives 8-bit mono, which starts the 16 kHz group.
        /// </summary>
        WF_PCM_16kHz8BitMono = 0x10,
        WF_PCM_16kHz8BitStereo = 0x11,
        WF_PCM_16kHz16BitMono = 0x12,
        WF_PCM_16kHz16BitStereo = 0x13,
        WF_PCM_22kHz8BitMono = 20,
        WF_PCM_22kHz8BitStereo = 0x15,
        WF_PCM_22kHz16BitMono = 0x16,
        WF_PCM_22kHz16BitStereo = 0x17,
        WF_PCM_24kHz8BitMono = 0x18,
        WF_PCM_24kHz8BitStereo = 0x19,
        WF_PCM_24kHz16BitMono = 0x1a,
        WF_PCM_24kHz16BitStereo = 0x1b,
        WF_PCM_32kHz8BitMono = 0x1c,
        WF_PCM_32kHz8BitStereo = 0x1d,
        WF_PCM_32kHz16BitMono = 30,
        WF_PCM_32kHz16BitStereo = 0x1f,
        /// <summary>
        /// 0x20 is 32, and (32 - 4) / 4 = 7 gives the eighth rate group, 44 kHz, counting from 8
        /// kHz at 0.
        /// </summary>
        WF_PCM_44kHz8BitMono = 0x20,
        WF_PCM_44kHz8BitStereo = 0x21,
        WF_PCM_44kHz16BitMono = 0x22,
        WF_PCM_44kHz16BitStereo = 0x23,
        WF_PCM_48kHz8BitMono = 0x24,
        WF_PCM_48kHz8BitStereo = 0x25,
        WF_PCM_48kHz16BitMono = 0x26,
        /// <summary>
        /// 0x27 is 39, the last PCM entry. Nine rates of four entries each span 4 through 39, which
        /// is 36 values.
        /// </summary>
        WF_PCM_48kHz16BitStereo = 0x27,
        /// <summary>
        /// 40 is a single entry, so the group-of-four rule only holds for values 4 through 0x27.
        /// </summary>
        WF_TrueSpeech_8kHz1BitMono = 40,
        /// <summary>
        /// The A-law entries run 0x29 to 0x30 (41 to 48) in mono/stereo pairs per rate, so (value -
        /// 41) % 2 = 0 means mono.
        /// </summary>
        WF_CCITT_ALaw_8kHzMono = 0x29,
        WF_CCITT_ALaw_8kHzStereo = 0x2a,
        WF_CCITT_ALaw_11kHzMono = 0x2b,
        WF_CCITT_ALaw_11kHzStereo = 0x2c,
        WF_CCITT_ALaw_22kHzMono = 0x2d,
        /// <summary>
        /// 0x2e is 46, and (46 - 41) % 2 = 1, so it is the stereo entry of the 22 kHz pair.
        /// </summary>
        WF_CCITT_ALaw_22kHzStereo = 0x2e,
        WF_CCITT_ALaw_44kHzMono = 0x2f,
        WF_CCITT_ALaw_44kHzStereo = 0x30,
        /// <summary>
        /// The u-law entries run 0x31 to 0x38 (49 to 56) in the same pairs: 0x36 = 54, and (54 -
        /// 49) % 2 = 1 is stereo.
        /// </summary>
        WF_CCITT_uLaw_8kHzMono = 0x31,
        WF_CCITT_uLaw_8kHzStereo = 50,
        WF_CCITT_uLaw_11kHzMono = 0x33,
        WF_CCITT_uLaw_11kHzStereo = 0x34,
        WF_CCITT_uLaw_22kHzMono = 0x35,
        WF_CCITT_uLaw_22kHzStereo = 0x36,
        WF_CCITT_uLaw_44kHzMono = 0x37,
        WF_CCITT_uLaw_44kHzStereo = 0x38,
        /// <summary>
        /// The ADPCM entries run 0x39 to 0x40 (57 to 64), also in mono/stereo pairs per rate.
        /// </summary>
        WF_ADPCM_8kHzMono = 0x39,
        WF_ADPCM_8kHzStereo = 0x3a,
        WF_ADPCM_11kHzMono = 0x3b,
        WF_ADPCM_11kHzStereo = 0x3c,
        WF_ADPCM_22kHzMono = 0x3d,
        WF_ADPCM_22kHzStereo = 0x3e,
        WF_ADPCM_44kHzMono = 0x3f,
        WF_ADPCM_44kHzStereo = 0x40,
        /// <summary>
        /// The GSM 6.10 entries run 0x41 to 0x44 (65 to 68), with one mono entry per rate and no
        /// stereo variant, so the pair rule does not apply here.
        /// </summary>
        WF_GSM610_8kHzMono = 0x41,
        WF_GSM610_11kHzMono = 0x42,
        WF_GSM610_22kHzMono = 0x43,
        /// <summary>
        /// 0x44 is 68, the highest value in the enum.
        /// </summary>
        WF_GSM610_44kHzMono = 0x44
    }
}
