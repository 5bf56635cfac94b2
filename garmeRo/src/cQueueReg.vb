''' <summary>
''' Carries a queue's name, wave ID and agent IDs between LoadQueueName and GetQueue.
''' </summary>
Public Class cQueueReg

    Public m_sQueueName As String
    Public m_nQueuePlayWaveID As Integer
    Public m_objQueueOPList As ArrayList

End Class
