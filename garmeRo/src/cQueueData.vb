''' <summary>
''' Holds one queue: its agent IDs, its waiting calls in arrival order, the wave played to waiting
''' callers (-1 until set) and its numeric ID.
''' </summary>
Public Class cQueueData

    Public m_objAgentList As ArrayList
    Public m_objQueueCallList As ArrayList
    Public m_nQueuePlayWaveId As Integer
    Public m_unQueueId As UInteger
    Public m_bConnected As Boolean

    Public Sub New()

        m_objAgentList = New ArrayList
        m_objQueueCallList = New ArrayList
        m_nQueuePlayWaveId = -1
        m_unQueueId = 0
        m_bConnected = False

    End Sub

End Class
