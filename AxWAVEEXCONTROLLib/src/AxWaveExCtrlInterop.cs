/*
 * Defines the argument objects and handler delegates for the native wave control's events, plus
 * the sink that receives those events. AxWaveExCtrlEventMulticaster implements _IWaveExCtrlEvents;
 * each callback builds an argument object and calls the matching RaiseOn method on its
 * AxWaveExCtrl parent, passing the parent as sender. The five callbacks without parameters send a
 * new empty EventArgs. The four with parameters wrap them in the classes declared here, copying
 * each value into a public field.
 */
using System;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace AxWAVEEXCONTROLLib
{
    /// <summary>
    /// Holds both values exactly as the native callback gave them; nothing here checks that
    /// nProgress stays within nProgressMax.
    /// </summary>
    public class _IWaveExCtrlEvents_OnConvertProgressEvent
    {

        public int nProgress;

        public int nProgressMax;

        public _IWaveExCtrlEvents_OnConvertProgressEvent(int nProgress, int nProgressMax)
        {
            this.nProgress = nProgress;
            this.nProgressMax = nProgressMax;
        }
    }

    public delegate void _IWaveExCtrlEvents_OnConvertProgressEventHandler(object sender, _IWaveExCtrlEvents_OnConvertProgressEvent e);

    public class _IWaveExCtrlEvents_OnConvertStreamEvent
    {

        public int numberDataAvailable;

        public _IWaveExCtrlEvents_OnConvertStreamEvent(int numberDataAvailable)
        {
            this.numberDataAvailable = numberDataAvailable;
        }
    }

    public delegate void _IWaveExCtrlEvents_OnConvertStreamEventHandler(object sender, _IWaveExCtrlEvents_OnConvertStreamEvent e);

    public class _IWaveExCtrlEvents_OnDebugEvent
    {

        public string message;

        public int lRefCode;

        public _IWaveExCtrlEvents_OnDebugEvent(string message, int lRefCode)
        {
            this.message = message;
            this.lRefCode = lRefCode;
        }
    }

    public delegate void _IWaveExCtrlEvents_OnDebugEventHandler(object sender, _IWaveExCtrlEvents_OnDebugEvent e);

    /// <summary>
    /// Carries both positions, so a handler can compute the step; for example, new 1200 and old
    /// 1000 give a move of 200.
    /// </summary>
    public class _IWaveExCtrlEvents_OnPositionChangeEvent
    {

        public int newPosition;

        public int oldPosition;

        public _IWaveExCtrlEvents_OnPositionChangeEvent(int newPosition, int oldPosition)
        {
            this.newPosition = newPosition;
            this.oldPosition = oldPosition;
        }
    }

    public delegate void _IWaveExCtrlEvents_OnPositionChangeEventHandler(object sender, _IWaveExCtrlEvents_OnPositionChangeEvent e);

    /// <summary>
    /// Native event sink; ClassInterfaceType.None limits what COM sees to the implemented event
    /// interface. Its only state is parent.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public class AxWaveExCtrlEventMulticaster : WAVEEXCONTROLLib._IWaveExCtrlEvents
    {

        private AxWaveExCtrl parent;

        public AxWaveExCtrlEventMulticaster(AxWaveExCtrl parent)
        {
            this.parent = parent;
        }

        public virtual void OnPlayDone()
        {
            EventArgs e = new EventArgs();
            parent.RaiseOnOnPlayDone(parent, e);
        }



        public virtual void OnRecordDone()
        {
            EventArgs e = new EventArgs();
            parent.RaiseOnOnRecordDone(parent, e);
        }



        public virtual void OnWaveInDataReady()
        {
            EventArgs e = new EventArgs();
            parent.RaiseOnOnWaveInDataReady(parent, e);
        }



        public virtual void OnWaveOutRequestData()
        {
            EventArgs e = new EventArgs();
            parent.RaiseOnOnWaveOutRequestData(parent, e);
        }



        /// <summary>
        /// Packs both arguments into one event object so handlers receive them through a single
        /// parameter.
        /// </summary>
        public virtual void OnDebug(string message, int lRefCode)
        {
            _IWaveExCtrlEvents_OnDebugEvent e = new _IWaveExCtrlEvents_OnDebugEvent(message, lRefCode);
            parent.RaiseOnOnDebug(parent, e);
        }



        public virtual void OnRecordTimeOut()
        {
            EventArgs e = new EventArgs();
            parent.RaiseOnOnRecordTimeOut(parent, e);
        }



        public virtual void OnConvertProgress(int nProgress, int nProgressMax)
        {
            _IWaveExCtrlEvents_OnConvertProgressEvent e = new _IWaveExCtrlEvents_OnConvertProgressEvent(nProgress, nProgressMax);
            parent.RaiseOnOnConvertProgress(parent, e);
        }



        public virtual void OnPositionChange(int newPosition, int oldPosition)
        {
            _IWaveExCtrlEvents_OnPositionChangeEvent e = new _IWaveExCtrlEvents_OnPositionChangeEvent(newPosition, oldPosition);
            parent.RaiseOnOnPositionChange(parent, e);
        }



        /// <summary>
        /// numberDataAvailable is forwarded as received, with no check for zero or negative values.
        /// </summary>
        public virtual void OnConvertStream(int numberDataAvailable)
        {
            _IWaveExCtrlEvents_OnConvertStreamEvent e = new _IWaveExCtrlEvents_OnConvertStreamEvent(numberDataAvailable);
            parent.RaiseOnOnConvertStream(parent, e);
        }

    }

}
