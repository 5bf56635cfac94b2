Public Class cDefine
    ''' <summary>
    ''' 30 * 60 = 1800.
    ''' </summary>
    Public Const nTIME_OUT As Integer = 30 * 60
    Public Const NOT_FOUND As String = "+102 Not Found"
    ''' <summary>
    ''' Peer types run from 3001 to 3012, separate from the tick IDs at 2001 and the transfer types
    ''' at 401.
    ''' </summary>
    Public Const PEER_TYPE_USER As Integer = 3001
    Public Const PEER_TYPE_LINE As Integer = 3002
    Public Const PEER_TYPE_REMOTE_PBX As Integer = 3003
    Public Const PEER_TYPE_QUEUE As Integer = 3004
    Public Const PEER_TYPE_AUTOPERATOR As Integer = 3005
    Public Const PEER_TYPE_PICKUP_FROM_LINE As Integer = 3006

    Public Const PEER_TYPE_RING_ALL_PHONES As Integer = 3007
    Public Const PEER_TYPE_REJECT_CALL As Integer = 3008
    Public Const PEER_TYPE_CONF_ROOM As Integer = 3009
    Public Const PEER_TYPE_LINE_TO_USER As Integer = 3010
    Public Const PEER_TYPE_CALL_TO_LINE As Integer = 3011
    Public Const PEER_TYPE_TRANSFER_BLIND As Integer = 3012
    Public Const PEER_TYPE_LINE_USER As Integer = PEER_TYPE_LINE_TO_USER
    Public Const PEER_TYPE_RING_GROUP As Integer = PEER_TYPE_RING_ALL_PHONES

    Public Const CONF_ROOM_NORMAL_LISTENER As Integer = 100
    Public Const CONF_ROOM_STEALTH_LISTENER As Integer = 101
    Public Const CONF_ROOM_STEALTH_SPEAKER As Integer = 102

    Public Const DTMF_TYPE_RFC2833 As Integer = 0
    Public Const DTMF_TYPE_INBAND  As Integer = 1
    Public Const DTMF_TYPE_INFO   As Integer = 2

    Public Const VAX_TRANSFER_TYPE_BLIND As Integer = 401
    Public Const VAX_TRANSFER_TYPE_CONSULT As Integer = 402

    ''' <summary>
    ''' These values must stay equal to the private codec numbers and the name array order in
    ''' cCodec.
    ''' </summary>
    Public Const VAX_CODEC_GSM610 As Integer = 0
    Public Const VAX_CODEC_ILBC  As Integer = 1
    Public Const VAX_CODEC_G711A  As Integer = 2
    Public Const VAX_CODEC_G711U   As Integer = 3
    Public Const VAX_CODEC_G729   As Integer = 4

    ''' <summary>
    ''' These values 100 to 102 also occur in the conference room constants, so compare them only
    ''' within their own group.
    ''' </summary>
    Public Const PLAY_WAVE_NONE_TYPE As Integer = 100
    Public Const PLAY_WAVE_DONE_TYPE As Integer = 101
    Public Const PLAY_WAVE_LOOP_TYPE As Integer = 102
    ''' <summary>
    ''' How a call's wave was started (cCallData.m_nPlayWaveType). A new call starts at 100, so
    ''' neither value may be 100 or PlayWaveStopToCall would never stop its first wave.
    ''' </summary>
    Public Const PLAY_WAVE_TO_SESSION_ONCE As Integer = 110
    Public Const PLAY_WAVE_TO_SESSION_DIALING As Integer = 111

    Public Const TICK_ID_QUEUE As Integer = 2001
    Public Const TICK_ID_DTMF As Integer = 2002

    Public Const CALLWAY_INBOUND As String = "Inbound"
End Class

''' <summary>
''' Targets that cCallSessionRoute gives back; cCallSession compares them with the PEER_TYPE_*
''' values above. A direct dial rings the stored number as a local extension.
''' </summary>
Public Enum eToPeerType
    eUser = cDefine.PEER_TYPE_USER
    eline = cDefine.PEER_TYPE_LINE
    ePBX = cDefine.PEER_TYPE_REMOTE_PBX
    eQueue = cDefine.PEER_TYPE_QUEUE
    eAutOperator = cDefine.PEER_TYPE_AUTOPERATOR
    eGroup = cDefine.PEER_TYPE_RING_GROUP
    eReject = cDefine.PEER_TYPE_REJECT_CALL
    eConference = cDefine.PEER_TYPE_CONF_ROOM
    eLineToConference = cDefine.PEER_TYPE_CONF_ROOM
    eLineToUser = cDefine.PEER_TYPE_LINE_USER
    eDirectdial = cDefine.PEER_TYPE_USER
End Enum

''' <summary>
''' ExtLine_Table.IncallType as the line and gateway pages store it: "0" reject, "1" connect to
''' user, "2" ring group, "4" queue, "5" automatic operator.
''' </summary>
Public Enum eIncallType
    eReject = 0
    eUser = 1
    eGroup = 2
    eDirectdial = 3
    eQueue = 4
    eAutOperator = 5
    eConference = 6
End Enum
