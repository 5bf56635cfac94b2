// A stand-in for the SpectrumView ActiveX control's type library, written from how AxSPECTRUMVIEWLib calls it.
// Only the members the AxSpectrumView wrapper uses are declared; DispIds are the ones the wrapper carries.
// The real GUIDs and the enums' members are not known from the callers, so none are given here.
namespace SPECTRUMVIEWLib {
    using System.Runtime.InteropServices;

    public enum GRAPY_DISPLAY {
    }

    public enum CHANNEL_OPT {
    }

    public enum INDICATOR_RANGE {
    }

    public interface ISpectrumView {
        [DispId(1)]
        uint LinesColor { get; set; }
        [DispId(2)]
        uint AreaColor { get; set; }
        [DispId(3)]
        GRAPY_DISPLAY GraphDisplayOption { get; set; }
        [DispId(5)]
        int SampleRate { get; set; }
        [DispId(6)]
        int BitsPerSample { get; set; }
        [DispId(8)]
        object Source { set; }
        [DispId(11)]
        CHANNEL_OPT Channel { get; set; }
        [DispId(12)]
        INDICATOR_RANGE IndicatorRange { get; set; }
        [DispId(-501)]
        uint BackColor { get; set; }
        [DispId(-513)]
        uint ForeColor { get; set; }
        [DispId(15)]
        string ReserveProp3 { get; set; }
        [DispId(16)]
        uint TextColor { get; set; }
        [DispId(17)]
        bool IsSourceReady { get; }
        int Draw(object freqArray);
        int DrawEx(object waveBuffer);
        void Clear();
        void SetIndicatorVolume(float volumedB);
        void AboutBox();
    }

    public interface _ISpectrumViewEvents {
        void OnLButtonDown(int xPos, int yPos, int wParam);
        void OnLButtonUp(int xPos, int yPos, int wParam);
        void OnMouseMove(int xPos, int yPos, int wParam);
        void OnRButtonDown(int xPos, int yPos, int wParam);
        void OnRButtonUp(int xPos, int yPos, int wParam);
        void OnPeak(float value);
    }
}
