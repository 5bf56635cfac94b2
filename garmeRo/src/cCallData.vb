''' <summary>
''' Holds one call's state as stored in cCallList under m_nCallId. The call and session IDs start at
''' -1 until assigned.
''' </summary>
Public Class cCallData

    Public m_nMainSessionID As Integer
    Public m_nQueueGroupID As Integer
    Public m_nRingGroupID As Integer = 0
    Public m_nAutOperatorGroupID As Integer
    Public m_nCallId As Integer = -1
    Public m_nSessionId As Integer = -1
    Public m_sCodec As String
    Public m_sUserId As String
    ''' <summary>
    ''' VB converts the integer -1 to the string "-1" here.
    ''' </summary>
    Public m_sCallerId As String = -1
    Public m_nCallType As Integer = 0
    Public m_bConnected As Boolean = False
    Public m_DTMFDigitPressed As String = ""
    Public m_DTMFDigitBuffer As String = "" 'DTMF digits pressed since the last reset
    Public m_unQueueId As UInteger = 0
    ''' <summary>
    ''' Can refer to another call's cCallData.
    ''' </summary>
    Public m_objBindCallData As cCallData = Nothing
    Public m_sCallWay As String = ""
    Public m_nPlayWaveType As Integer = PLAY_WAVE_NONE_TYPE
    Public m_nQueueDialTonID As Integer
End Class
