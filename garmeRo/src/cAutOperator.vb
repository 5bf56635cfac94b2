''' <summary>
''' Keeps a registry of automatic operators, each holding a name, a wave ID and a numeric ID.
''' LoadAutOperator stores the same cAutOpData object in two hashtables, one keyed by lowercased
''' name and one by ID. Remove takes it out of both, so the two tables stay in step.
''' </summary>
Public Class cAutOpData
    Public m_sAutOpName As String = ""
    Public m_nAutOpPlayWaveID As Integer = 0
    Public m_unAutOpId As UInteger = 0
End Class

Public Class cAutOpList

    Dim m_objServerExCOM As cServerExCOM
    Dim m_objAutOpListTEXT As New HashTable
    Dim m_objAutOpListINT As New Hashtable
    Dim m_unAutOpIdCount As UInteger

    Public Sub New(ByVal objServerExCOM As cServerExCOM)
        m_objServerExCOM = objServerExCOM
    End Sub

    Public Sub LoadAutOperator(ByVal sAutOpName As String, ByVal wavAktAutOperatorMusicID As Integer)

        Dim objAktAutOp As New cAutOpData
        objAktAutOp.m_nAutOpPlayWaveID = wavAktAutOperatorMusicID
        objAktAutOp.m_sAutOpName = sAutOpName
        objAktAutOp.m_unAutOpId = ChooseAutOpId()
        ' Hashtable.Add throws ArgumentException on a duplicate key, and names differing only in
        ' case collide. The throw comes after an ID was already taken.
        m_objAutOpListTEXT.Add(sAutOpName.ToLower, objAktAutOp)
        m_objAutOpListINT.Add(objAktAutOp.m_unAutOpId, objAktAutOp)
    End Sub

    Public Function FindAutOp(ByVal sAutOpName As String) As cAutOpData
        FindAutOp = m_objAutOpListTEXT(sAutOpName.ToLower)
    End Function

    Public Function FindAutOp(ByVal unAutOpId As UInteger) As cAutOpData
        FindAutOp = m_objAutOpListINT(unAutOpId)
    End Function

    ''' <summary>
    ''' The counter only grows, so freed IDs are never reused: after loading 1, 2, 3 and removing 2,
    ''' the next ID is 4.
    ''' </summary>
    Public Function ChooseAutOpId() As UInteger
        Do While True
            m_unAutOpIdCount += 1
            If FindAutOp(m_unAutOpIdCount) Is Nothing Then Exit Do
        Loop
        ChooseAutOpId = m_unAutOpIdCount
    End Function

    Public Sub Remove(ByVal sAutOpName As String)

        Dim sID As String = ""
        Dim objAktAutOp As cAutOpData
        objAktAutOp = FindAutOp(sAutOpName)
        ' An unknown name leaves both tables untouched.
        If objAktAutOp Is Nothing Then Exit Sub
        sID = objAktAutOp.m_unAutOpId
        m_objAutOpListINT.Remove(objAktAutOp.m_unAutOpId)

        sAutOpName = sAutOpName.ToLower
        objAktAutOp = m_objAutOpListTEXT(sAutOpName)
        m_objAutOpListTEXT.Remove(sAutOpName)
        objAktAutOp = Nothing
    End Sub

End Class
