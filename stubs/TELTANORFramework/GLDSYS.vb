' Stand-in for the outside TELTANOR framework (TELTANORSystem.Databases.GLDSYS): the master-file
' record types that JALRINO reads. It is not the framework itself.
Imports TELTANORSystem.TELTANORNetBase

Namespace TELTANORSystem.Databases.GLDSYS

    ''' <summary>A district and fiscal year, with its account-number layout.</summary>
    Public Class DISTRICT
        Implements IMasterfileRetriever

        Public Property No As String = ""
        Public Property YrNo As String = ""
        Public Property DiName As String = ""
        Public Property AcctTitle As String = ""
        Public Property AcctclassLen As Integer
        Public Property AcNoFields As Integer
        Public Property AcFieldId As String() = {}
        Public Property AcFieldType As String() = {}
        Public Property AcFieldLen As Integer() = {}
        Public Property AcFieldDelim As String() = {}

        Public Sub New()
        End Sub

        Public Sub New(record As IDictionary(Of String, String))
            If record Is Nothing Then Return
            No = record("No").Trim()
            YrNo = record("YrNo").Trim()
            DiName = record("DiName").Trim()
            AcctTitle = record("AcctTitle").Trim()
            AcctclassLen = CInt(record("AcctclassLen"))
            AcNoFields = CInt(record("AcNoFields"))
            AcFieldId = record("AcFieldId").Split(","c)
            AcFieldType = record("AcFieldType").Split(","c)
            AcFieldLen = record("AcFieldLen").Split(","c).Select(Function(s) CInt(s)).ToArray()
            AcFieldDelim = record("AcFieldDelim").Split(","c)
        End Sub

        Public Function FromRecord(record As IDictionary(Of String, String)) As IMasterfileRetriever Implements IMasterfileRetriever.FromRecord
            Return New DISTRICT(record)
        End Function
    End Class

    ''' <summary>A workflow user record (legacy REQ user master file).</summary>
    Public Class M_REQ_USER
        Public Property RqusUser As String = ""
        Public Property RqusName As String = ""
        Public Property RqusDiUser As String = ""
    End Class

    ''' <summary>A workflow queue record (legacy REQ queue master file).</summary>
    Public Class M_REQ_QUEUE
        Public Property RqqeQueue As String = ""
        Public Property RqqeName As String = ""
        Public Property RqqeNameAbbr As String = ""
        Public Property RqqeDiQueue As String = ""
        Public Property RqqeTimeOutUser As String = ""
        Public Property RqqeTimeOutDiUser As String = ""
        Public Property RqqeAutoApproval As String = ""
        Public Property RqqeDftApproval As String = ""
        Public Property RqqeDftNotify As String = ""
        Public Property RqqeQueueType As String = ""
        Public Property RqqeTimeOutDays As String = ""
        Public Property RqqeTimeOutNotify As String = ""
    End Class
End Namespace
