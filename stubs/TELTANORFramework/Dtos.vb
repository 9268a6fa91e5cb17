' Stand-in for the outside REST client library (TELTANORNetRestClients.DTO): the HR workflow
' records as the API sends and takes them. Record DTOs declare their properties in the order the
' main grid's column indexes rely on; nested lists take no column.
Namespace TELTANORNetRestClients.DTO.HRSPay

    ''' <summary>A workflow user; the main grid labels its columns by this order.</summary>
    Public Class HrwfUserDto
        Public Property DiNo As String
        Public Property UserId As String
        Public Property Name As String
        Public Property MiscFlag01 As Boolean
        Public Property MiscFlag02 As String
        Public Property MiscFlag03 As String
        Public Property MiscFlag04 As Boolean
        Public Property MiscFlag05 As Boolean
        Public Property MiscFlag06 As String
        Public Property MiscFlag07 As Boolean
        Public Property MiscFlag08 As Boolean
        Public Property MiscFlag09 As Boolean
        Public Property MiscFlag10 As String
        Public Property MiscFlag11 As String
        Public Property MiscFlag12 As String
        Public Property MiscFlag13 As String
        Public Property MiscFlag14 As String
        Public Property MiscFlag15 As String
        Public Property MiscFlag16 As String
        Public Property MiscFlag17 As String
        Public Property MiscFlag18 As String
        Public Property MiscFlag19 As String
        Public Property MiscFlag20 As String
        Public Property Email As String
        Public Property AbsentEndDate As Date?
        Public Property SecurityFlag01 As Boolean
        Public Property SecurityFlag02 As Boolean
        Public Property SecurityFlag03 As Boolean
        Public Property SecurityFlag04 As Boolean
        Public Property SecurityFlag05 As Boolean
        Public Property SecurityFlag06 As Boolean
        Public Property SecurityFlag07 As Boolean
        Public Property SecurityFlag08 As Boolean
        Public Property SecurityFlag09 As String
        Public Property SecurityFlag10 As Boolean
        Public Property Rfu As String
        Public Property AuditDate As String
        Public Property AuditTime As String
        Public Property AuditId As String
        Public Property HrwfUserGroup As New List(Of HrwfUserGroupDto)
        Public Property HrwfQueueUser As New List(Of HrwfQueueUserDto)
    End Class

    Public Class HrwfUserForCreationDto
        Public Property UserId As String
        Public Property Name As String
        Public Property MiscFlag01 As Boolean
        Public Property MiscFlag02 As String
        Public Property MiscFlag03 As String
        Public Property MiscFlag04 As Boolean
        Public Property MiscFlag05 As Boolean
        Public Property MiscFlag06 As String
        Public Property MiscFlag07 As Boolean
        Public Property MiscFlag08 As Boolean
        Public Property MiscFlag09 As Boolean
        Public Property MiscFlag10 As String
        Public Property MiscFlag11 As String
        Public Property MiscFlag12 As String
        Public Property MiscFlag13 As String
        Public Property MiscFlag14 As String
        Public Property MiscFlag15 As String
        Public Property MiscFlag16 As String
        Public Property MiscFlag17 As String
        Public Property MiscFlag18 As String
        Public Property MiscFlag19 As String
        Public Property MiscFlag20 As String
        Public Property Email As String
        Public Property AbsentEndDate As Date?
        Public Property SecurityFlag01 As Boolean
        Public Property SecurityFlag02 As Boolean
        Public Property SecurityFlag03 As Boolean
        Public Property SecurityFlag04 As Boolean
        Public Property SecurityFlag05 As Boolean
        Public Property SecurityFlag06 As Boolean
        Public Property SecurityFlag07 As Boolean
        Public Property SecurityFlag08 As Boolean
        Public Property SecurityFlag09 As String
        Public Property SecurityFlag10 As Boolean
        Public Property Rfu As String
        Public Property HrwfUserGroup As New List(Of HrwfUserGroupForCreationDto)
        Public Property HrwfQueueUser As New List(Of HrwfQueueUserUForCreationDto)
    End Class

    Public Class HrwfUserForUpdateDto
        Public Property Name As String
        Public Property MiscFlag01 As Boolean
        Public Property MiscFlag02 As String
        Public Property MiscFlag03 As String
        Public Property MiscFlag04 As Boolean
        Public Property MiscFlag05 As Boolean
        Public Property MiscFlag06 As String
        Public Property MiscFlag07 As Boolean
        Public Property MiscFlag08 As Boolean
        Public Property MiscFlag09 As Boolean
        Public Property MiscFlag10 As String
        Public Property MiscFlag11 As String
        Public Property MiscFlag12 As String
        Public Property MiscFlag13 As String
        Public Property MiscFlag14 As String
        Public Property MiscFlag15 As String
        Public Property MiscFlag16 As String
        Public Property MiscFlag17 As String
        Public Property MiscFlag18 As String
        Public Property MiscFlag19 As String
        Public Property MiscFlag20 As String
        Public Property Email As String
        Public Property AbsentEndDate As Date?
        Public Property SecurityFlag01 As Boolean
        Public Property SecurityFlag02 As Boolean
        Public Property SecurityFlag03 As Boolean
        Public Property SecurityFlag04 As Boolean
        Public Property SecurityFlag05 As Boolean
        Public Property SecurityFlag06 As Boolean
        Public Property SecurityFlag07 As Boolean
        Public Property SecurityFlag08 As Boolean
        Public Property SecurityFlag09 As String
        Public Property SecurityFlag10 As Boolean
        Public Property Rfu As String
        Public Property HrwfUserGroup As New List(Of HrwfUserGroupForUpdateDto)
        Public Property HrwfQueueUser As New List(Of HrwfQueueUserUForUpdateDto)
    End Class

    ''' <summary>A user who may be given workflow records.</summary>
    Public Class HrwfUserListDto
        Public Property UserRef As String
        Public Property Name As String
    End Class

    ''' <summary>A user's membership of a group.</summary>
    Public Class HrwfUserGroupDto
        Public Property UserId As String
        Public Property GroupId As String
        Public Property SeqNo As String
        Public Property QueueId As String
        Public Property MiscFlag01 As Boolean
        Public Property MiscFlag02 As Boolean
        Public Property MiscFlag03 As Boolean
        Public Property MiscFlag04 As Boolean
        Public Property MiscFlag05 As String
        Public Property MiscFlag06 As String
        Public Property MiscFlag07 As String
        Public Property MiscFlag08 As String
        Public Property MiscFlag09 As String
        Public Property MiscFlag10 As String
        Public Property Rfu As String
    End Class

    Public Class HrwfUserGroupForCreationDto
        Public Property GroupId As String
        Public Property SeqNo As String
        Public Property QueueId As String
        Public Property MiscFlag01 As Boolean
        Public Property MiscFlag02 As Boolean
        Public Property MiscFlag03 As Boolean
        Public Property MiscFlag04 As Boolean
        Public Property MiscFlag05 As String
        Public Property MiscFlag06 As String
        Public Property MiscFlag07 As String
        Public Property MiscFlag08 As String
        Public Property MiscFlag09 As String
        Public Property MiscFlag10 As String
        Public Property Rfu As String
    End Class

    Public Class HrwfUserGroupForUpdateDto
        Public Property GroupId As String
        Public Property SeqNo As String
        Public Property QueueId As String
        Public Property MiscFlag01 As Boolean
        Public Property MiscFlag02 As Boolean
        Public Property MiscFlag03 As Boolean
        Public Property MiscFlag04 As Boolean
        Public Property MiscFlag05 As String
        Public Property MiscFlag06 As String
        Public Property MiscFlag07 As String
        Public Property MiscFlag08 As String
        Public Property MiscFlag09 As String
        Public Property MiscFlag10 As String
        Public Property Rfu As String
    End Class

    Public Class HrwfUserGroupGForCreationDto
        Public Property UserId As String
        Public Property SeqNo As String
        Public Property QueueId As String
        Public Property MiscFlag01 As Boolean
        Public Property MiscFlag02 As Boolean
        Public Property MiscFlag03 As Boolean
        Public Property MiscFlag04 As Boolean
        Public Property MiscFlag05 As String
        Public Property MiscFlag06 As String
        Public Property MiscFlag07 As String
        Public Property MiscFlag08 As String
        Public Property MiscFlag09 As String
        Public Property MiscFlag10 As String
        Public Property Rfu As String
    End Class

    Public Class HrwfUserGroupGForUpdateDto
        Public Property UserId As String
        Public Property SeqNo As String
        Public Property QueueId As String
        Public Property MiscFlag01 As Boolean
        Public Property MiscFlag02 As Boolean
        Public Property MiscFlag03 As Boolean
        Public Property MiscFlag04 As Boolean
        Public Property MiscFlag05 As String
        Public Property MiscFlag06 As String
        Public Property MiscFlag07 As String
        Public Property MiscFlag08 As String
        Public Property MiscFlag09 As String
        Public Property MiscFlag10 As String
        Public Property Rfu As String
    End Class

    ''' <summary>A user's place in a queue.</summary>
    Public Class HrwfQueueUserDto
        Public Property UserId As String
        Public Property QueueId As String
        Public Property MiscFlag01 As String
        Public Property MiscFlag02 As String
        Public Property MiscFlag03 As String
        Public Property MiscFlag04 As String
        Public Property MiscFlag05 As String
        Public Property MiscFlag06 As String
        Public Property MiscFlag07 As String
        Public Property MiscFlag08 As String
        Public Property MiscFlag09 As String
        Public Property MiscFlag10 As String
        Public Property Rfu As String
    End Class

    Public Class HrwfQueueUserUForCreationDto
        Public Property QueueId As String
        Public Property MiscFlag01 As String
        Public Property MiscFlag02 As String
        Public Property MiscFlag03 As String
        Public Property MiscFlag04 As String
        Public Property MiscFlag05 As String
        Public Property MiscFlag06 As String
        Public Property MiscFlag07 As String
        Public Property MiscFlag08 As String
        Public Property MiscFlag09 As String
        Public Property MiscFlag10 As String
        Public Property Rfu As String
    End Class

    Public Class HrwfQueueUserUForUpdateDto
        Public Property QueueId As String
        Public Property MiscFlag01 As String
        Public Property MiscFlag02 As String
        Public Property MiscFlag03 As String
        Public Property MiscFlag04 As String
        Public Property MiscFlag05 As String
        Public Property MiscFlag06 As String
        Public Property MiscFlag07 As String
        Public Property MiscFlag08 As String
        Public Property MiscFlag09 As String
        Public Property MiscFlag10 As String
        Public Property Rfu As String
    End Class

    Public Class HrwfQueueUserForCreationDto
        Public Property UserId As String
        Public Property MiscFlag01 As String
        Public Property MiscFlag02 As String
        Public Property MiscFlag03 As String
        Public Property MiscFlag04 As String
        Public Property MiscFlag05 As String
        Public Property MiscFlag06 As String
        Public Property MiscFlag07 As String
        Public Property MiscFlag08 As String
        Public Property MiscFlag09 As String
        Public Property MiscFlag10 As String
        Public Property Rfu As String
    End Class

    Public Class HrwfQueueUserForUpdateDto
        Public Property UserId As String
        Public Property MiscFlag01 As String
        Public Property MiscFlag02 As String
        Public Property MiscFlag03 As String
        Public Property MiscFlag04 As String
        Public Property MiscFlag05 As String
        Public Property MiscFlag06 As String
        Public Property MiscFlag07 As String
        Public Property MiscFlag08 As String
        Public Property MiscFlag09 As String
        Public Property MiscFlag10 As String
        Public Property Rfu As String
    End Class

    ''' <summary>A workflow group.</summary>
    Public Class HrwfGroupDto
        Public Property DiNo As String
        Public Property GroupId As String
        Public Property Name As String
        Public Property NameAbbr As String
        Public Property QueueId As String
        Public Property MiscFlag01 As Boolean
        Public Property MiscFlag02 As Boolean
        Public Property MiscFlag03 As String
        Public Property MiscFlag04 As String
        Public Property MiscFlag05 As String
        Public Property MiscFlag06 As String
        Public Property MiscFlag07 As String
        Public Property MiscFlag08 As String
        Public Property MiscFlag09 As String
        Public Property MiscFlag10 As String
        Public Property Rfu As String
        Public Property AuditDate As String
        Public Property AuditTime As String
        Public Property AuditId As String
        Public Property HrwfUserGroup As New List(Of HrwfUserGroupDto)
        Public Property HrwfFuncRoute As New List(Of HrwfFuncRouteDto)
    End Class

    Public Class HrwfGroupForCreationDto
        Public Property GroupId As String
        Public Property Name As String
        Public Property NameAbbr As String
        Public Property QueueId As String
        Public Property MiscFlag01 As Boolean
        Public Property MiscFlag02 As Boolean
        Public Property MiscFlag03 As String
        Public Property MiscFlag04 As String
        Public Property MiscFlag05 As String
        Public Property MiscFlag06 As String
        Public Property MiscFlag07 As String
        Public Property MiscFlag08 As String
        Public Property MiscFlag09 As String
        Public Property MiscFlag10 As String
        Public Property Rfu As String
        Public Property HrwfUserGroup As New List(Of HrwfUserGroupGForCreationDto)
        Public Property HrwfFuncRoute As New List(Of HrwfFuncRouteForCreationDto)
    End Class

    Public Class HrwfGroupForUpdateDto
        Public Property Name As String
        Public Property NameAbbr As String
        Public Property QueueId As String
        Public Property MiscFlag01 As Boolean
        Public Property MiscFlag02 As Boolean
        Public Property MiscFlag03 As String
        Public Property MiscFlag04 As String
        Public Property MiscFlag05 As String
        Public Property MiscFlag06 As String
        Public Property MiscFlag07 As String
        Public Property MiscFlag08 As String
        Public Property MiscFlag09 As String
        Public Property MiscFlag10 As String
        Public Property Rfu As String
        Public Property HrwfUserGroup As New List(Of HrwfUserGroupGForUpdateDto)
        Public Property HrwfFuncRoute As New List(Of HrwfFuncRouteForUpdateDto)
    End Class

    ''' <summary>A group's route for a function.</summary>
    Public Class HrwfFuncRouteDto
        Public Property FunctionId As String
        Public Property SeqNo As Integer
        Public Property RouteId As String
        Public Property MiscFlag01 As String
        Public Property MiscFlag02 As String
        Public Property MiscFlag03 As String
        Public Property MiscFlag04 As String
        Public Property MiscFlag05 As String
        Public Property MiscFlag06 As String
        Public Property MiscFlag07 As String
        Public Property MiscFlag08 As String
        Public Property MiscFlag09 As String
        Public Property MiscFlag10 As String
        Public Property Rfu As String
    End Class

    Public Class HrwfFuncRouteForCreationDto
        Public Property FunctionId As String
        Public Property SeqNo As Integer
        Public Property RouteId As String
        Public Property MiscFlag01 As String
        Public Property MiscFlag02 As String
        Public Property MiscFlag03 As String
        Public Property MiscFlag04 As String
        Public Property MiscFlag05 As String
        Public Property MiscFlag06 As String
        Public Property MiscFlag07 As String
        Public Property MiscFlag08 As String
        Public Property MiscFlag09 As String
        Public Property MiscFlag10 As String
        Public Property Rfu As String
    End Class

    Public Class HrwfFuncRouteForUpdateDto
        Public Property FunctionId As String
        Public Property SeqNo As Integer
        Public Property RouteId As String
        Public Property MiscFlag01 As String
        Public Property MiscFlag02 As String
        Public Property MiscFlag03 As String
        Public Property MiscFlag04 As String
        Public Property MiscFlag05 As String
        Public Property MiscFlag06 As String
        Public Property MiscFlag07 As String
        Public Property MiscFlag08 As String
        Public Property MiscFlag09 As String
        Public Property MiscFlag10 As String
        Public Property Rfu As String
    End Class

    ''' <summary>A workflow queue.</summary>
    Public Class HrwfQueueDto
        Public Property DiNo As String
        Public Property QueueId As String
        Public Property Name As String
        Public Property NameAbbr As String
        Public Property MiscFlag01 As String
        Public Property MiscFlag02 As String
        Public Property MiscFlag03 As String
        Public Property MiscFlag04 As String
        Public Property MiscFlag05 As String
        Public Property MiscFlag06 As String
        Public Property MiscFlag07 As String
        Public Property MiscFlag08 As String
        Public Property MiscFlag09 As String
        Public Property MiscFlag10 As String
        Public Property Days As Decimal?
        Public Property UserId As String
        Public Property Rfu As String
        Public Property AuditDate As String
        Public Property AuditTime As String
        Public Property AuditId As String
        Public Property HrwfQueueUser As New List(Of HrwfQueueUserDto)
    End Class

    Public Class HrwfQueueForCreationDto
        Public Property QueueId As String
        Public Property Name As String
        Public Property NameAbbr As String
        Public Property MiscFlag01 As String
        Public Property MiscFlag02 As String
        Public Property MiscFlag03 As String
        Public Property MiscFlag04 As String
        Public Property MiscFlag05 As String
        Public Property MiscFlag06 As String
        Public Property MiscFlag07 As String
        Public Property MiscFlag08 As String
        Public Property MiscFlag09 As String
        Public Property MiscFlag10 As String
        Public Property Days As Decimal?
        Public Property UserId As String
        Public Property Rfu As String
        Public Property HrwfQueueUser As New List(Of HrwfQueueUserForCreationDto)
    End Class

    Public Class HrwfQueueForUpdateDto
        Public Property Name As String
        Public Property NameAbbr As String
        Public Property MiscFlag01 As String
        Public Property MiscFlag02 As String
        Public Property MiscFlag03 As String
        Public Property MiscFlag04 As String
        Public Property MiscFlag05 As String
        Public Property MiscFlag06 As String
        Public Property MiscFlag07 As String
        Public Property MiscFlag08 As String
        Public Property MiscFlag09 As String
        Public Property MiscFlag10 As String
        Public Property Days As Decimal?
        Public Property UserId As String
        Public Property Rfu As String
        Public Property HrwfQueueUser As New List(Of HrwfQueueUserForUpdateDto)
    End Class

    ''' <summary>A workflow rule.</summary>
    Public Class HrwfRuleDto
        Public Property DiNo As String
        Public Property RuleId As String
        Public Property Name As String
        Public Property NameAbbr As String
        Public Property MiscFlag01 As String
        Public Property MiscFlag02 As String
        Public Property MiscFlag03 As String
        Public Property MiscFlag04 As String
        Public Property MiscFlag05 As String
        Public Property MiscFlag06 As String
        Public Property MiscFlag07 As String
        Public Property MiscFlag08 As String
        Public Property MiscFlag09 As String
        Public Property MiscFlag10 As String
        Public Property Rfu As String
        Public Property AuditDate As String
        Public Property AuditTime As String
        Public Property AuditId As String
        Public Property HrwfRuleDet As New List(Of HrwfRuleDetDto)
        Public Property HrwfRuleAcct As New List(Of HrwfRuleAcctDto)
    End Class

    Public Class HrwfRuleForCreationDto
        Public Property RuleId As String
        Public Property Name As String
        Public Property NameAbbr As String
        Public Property MiscFlag01 As String
        Public Property MiscFlag02 As String
        Public Property MiscFlag03 As String
        Public Property MiscFlag04 As String
        Public Property MiscFlag05 As String
        Public Property MiscFlag06 As String
        Public Property MiscFlag07 As String
        Public Property MiscFlag08 As String
        Public Property MiscFlag09 As String
        Public Property MiscFlag10 As String
        Public Property HrwfRuleDet As New List(Of HrwfRuleDetForCreationDto)
        Public Property HrwfRuleAcct As New List(Of HrwfRuleAcctForCreationDto)
    End Class

    Public Class HrwfRuleForUpdateDto
        Public Property Name As String
        Public Property NameAbbr As String
        Public Property MiscFlag01 As String
        Public Property MiscFlag02 As String
        Public Property MiscFlag03 As String
        Public Property MiscFlag04 As String
        Public Property MiscFlag05 As String
        Public Property MiscFlag06 As String
        Public Property MiscFlag07 As String
        Public Property MiscFlag08 As String
        Public Property MiscFlag09 As String
        Public Property MiscFlag10 As String
        Public Property Rfu As String
        Public Property HrwfRuleDet As New List(Of HrwfRuleDetForUpdateDto)
        Public Property HrwfRuleAcct As New List(Of HrwfRuleAcctForUpdateDto)
    End Class

    ''' <summary>A rule's condition line.</summary>
    Public Class HrwfRuleDetDto
        Public Property SeqNo As Integer
        Public Property Variable As String
        Public Property [Operator] As String
        Public Property LoValue As String
        Public Property HiValue As String
    End Class

    Public Class HrwfRuleDetForCreationDto
        Public Property SeqNo As Integer
        Public Property Variable As String
        Public Property [Operator] As String
        Public Property LoValue As String
        Public Property HiValue As String
    End Class

    Public Class HrwfRuleDetForUpdateDto
        Public Property SeqNo As Integer
        Public Property Variable As String
        Public Property [Operator] As String
        Public Property LoValue As String
        Public Property HiValue As String
    End Class

    ''' <summary>A rule's account mask.</summary>
    Public Class HrwfRuleAcctDto
        Public Property SeqNo As Integer
        Public Property Acctclass As String
    End Class

    Public Class HrwfRuleAcctForCreationDto
        Public Property SeqNo As Integer
        Public Property Acctclass As String
    End Class

    Public Class HrwfRuleAcctForUpdateDto
        Public Property SeqNo As Integer
        Public Property Acctclass As String
    End Class

    ''' <summary>A workflow node.</summary>
    Public Class HrwfNodeDto
        Public Property DiNo As String
        Public Property NodeId As String
        Public Property Name As String
        Public Property NameAbbr As String
        Public Property QueueId As String
        Public Property RuleId As String
        Public Property MiscFlag01 As String
        Public Property MiscFlag02 As String
        Public Property MiscFlag03 As String
        Public Property MiscFlag04 As String
        Public Property MiscFlag05 As String
        Public Property MiscFlag06 As String
        Public Property MiscFlag07 As String
        Public Property MiscFlag08 As String
        Public Property MiscFlag09 As String
        Public Property MiscFlag10 As String
        Public Property Rfu As String
        Public Property AuditDate As String
        Public Property AuditTime As String
        Public Property AuditId As String
    End Class

    ''' <summary>A workflow route.</summary>
    Public Class HrwfRouteDto
        Public Property DiNo As String
        Public Property RouteId As String
        Public Property Name As String
        Public Property NameAbbr As String
        Public Property GroupId As String
        Public Property Rfu As String
        Public Property AuditDate As String
        Public Property AuditTime As String
        Public Property AuditId As String
        Public Property HrwfRoutePath As New List(Of HrwfRoutePathDto)
    End Class

    Public Class HrwfRouteForCreationDto
        Public Property RouteId As String
        Public Property Name As String
        Public Property NameAbbr As String
        Public Property GroupId As String
        Public Property Rfu As String
        Public Property HrwfRoutePath As New List(Of HrwfRoutePathForCreationDto)
    End Class

    Public Class HrwfRouteForUpdateDto
        Public Property Name As String
        Public Property NameAbbr As String
        Public Property GroupId As String
        Public Property Rfu As String
        Public Property HrwfRoutePath As New List(Of HrwfRoutePathForUpdateDto)
    End Class

    ''' <summary>A node on a route's path.</summary>
    Public Class HrwfRoutePathDto
        Public Property SeqNo As String
        Public Property NodeId As String
        Public Property MiscFlag01 As String
        Public Property MiscFlag02 As String
        Public Property MiscFlag03 As String
        Public Property MiscFlag04 As String
        Public Property MiscFlag05 As String
        Public Property MiscFlag06 As String
        Public Property MiscFlag07 As String
        Public Property MiscFlag08 As String
        Public Property MiscFlag09 As String
        Public Property MiscFlag10 As String
        Public Property Rfu As String
    End Class

    Public Class HrwfRoutePathForCreationDto
        Public Property SeqNo As String
        Public Property NodeId As String
        Public Property MiscFlag01 As String
        Public Property MiscFlag02 As String
        Public Property MiscFlag03 As String
        Public Property MiscFlag04 As String
        Public Property MiscFlag05 As String
        Public Property MiscFlag06 As String
        Public Property MiscFlag07 As String
        Public Property MiscFlag08 As String
        Public Property MiscFlag09 As String
        Public Property MiscFlag10 As String
        Public Property Rfu As String
    End Class

    Public Class HrwfRoutePathForUpdateDto
        Public Property SeqNo As String
        Public Property NodeId As String
        Public Property MiscFlag01 As String
        Public Property MiscFlag02 As String
        Public Property MiscFlag03 As String
        Public Property MiscFlag04 As String
        Public Property MiscFlag05 As String
        Public Property MiscFlag06 As String
        Public Property MiscFlag07 As String
        Public Property MiscFlag08 As String
        Public Property MiscFlag09 As String
        Public Property MiscFlag10 As String
        Public Property Rfu As String
    End Class

    ''' <summary>A workflow function.</summary>
    Public Class HrwfFunctionDto
        Public Property DiNo As String
        Public Property FunctionId As String
        Public Property FunctionType As String
        Public Property Name As String
        Public Property NameAbbr As String
        Public Property MiscFlag01 As String
        Public Property MiscFlag02 As String
        Public Property MiscFlag03 As String
        Public Property MiscFlag04 As String
        Public Property MiscFlag05 As String
        Public Property MiscFlag06 As String
        Public Property MiscFlag07 As String
        Public Property MiscFlag08 As String
        Public Property MiscFlag09 As String
        Public Property MiscFlag10 As String
        Public Property Rfu As String
        Public Property AuditDate As String
        Public Property AuditTime As String
        Public Property AuditId As String
    End Class

    Public Class HrwfFunctionForCreationDto
        Public Property FunctionId As String
        Public Property FunctionType As String
        Public Property Name As String
        Public Property NameAbbr As String
        Public Property MiscFlag01 As String
        Public Property MiscFlag02 As String
        Public Property MiscFlag03 As String
        Public Property MiscFlag04 As String
        Public Property MiscFlag05 As String
        Public Property MiscFlag06 As String
        Public Property MiscFlag07 As String
        Public Property MiscFlag08 As String
        Public Property MiscFlag09 As String
        Public Property MiscFlag10 As String
    End Class

    Public Class HrwfFunctionForUpdateDto
        Public Property FunctionType As String
        Public Property Name As String
        Public Property NameAbbr As String
        Public Property MiscFlag01 As String
        Public Property MiscFlag02 As String
        Public Property MiscFlag03 As String
        Public Property MiscFlag04 As String
        Public Property MiscFlag05 As String
        Public Property MiscFlag06 As String
        Public Property MiscFlag07 As String
        Public Property MiscFlag08 As String
        Public Property MiscFlag09 As String
        Public Property MiscFlag10 As String
    End Class

    ''' <summary>A function's association with a user, group, node, queue, route or rule.</summary>
    Public Class HrwfAssociationDto
        Public Property DiNo As String
        Public Property FunctionId As String
        Public Property AssociationType As String
        Public Property AssociationId As String
        Public Property MiscFlag01 As String
        Public Property MiscFlag02 As String
        Public Property MiscFlag03 As String
        Public Property MiscFlag04 As String
        Public Property MiscFlag05 As String
        Public Property MiscFlag06 As String
        Public Property MiscFlag07 As String
        Public Property MiscFlag08 As String
        Public Property MiscFlag09 As String
        Public Property MiscFlag10 As String
        Public Property Rfu As String
        Public Property AuditDate As String
        Public Property AuditTime As String
        Public Property AuditId As String
    End Class

    Public Class HrwfAssociationForCreationDto
        Public Property AssociationId As String
        Public Property MiscFlag01 As String
        Public Property MiscFlag02 As String
        Public Property MiscFlag03 As String
        Public Property MiscFlag04 As String
        Public Property MiscFlag05 As String
        Public Property MiscFlag06 As String
        Public Property MiscFlag07 As String
        Public Property MiscFlag08 As String
        Public Property MiscFlag09 As String
        Public Property MiscFlag10 As String
        Public Property Rfu As String
    End Class

    Public Class HrwfAssociationForUpdateDto
        Public Property MiscFlag01 As String
        Public Property MiscFlag02 As String
        Public Property MiscFlag03 As String
        Public Property MiscFlag04 As String
        Public Property MiscFlag05 As String
        Public Property MiscFlag06 As String
        Public Property MiscFlag07 As String
        Public Property MiscFlag08 As String
        Public Property MiscFlag09 As String
        Public Property MiscFlag10 As String
        Public Property Rfu As String
    End Class

    ''' <summary>A function's global beginning ($GLOBAL$BEG) or ending ($GLOBAL$END) route.</summary>
    Public Class HrwfGlobalRouteDto
        Public Property DiNo As String
        Public Property FunctionId As String
        Public Property SeqNo As String
        Public Property RouteId As String
        Public Property GroupId As String
        Public Property MiscFlag01 As String
        Public Property MiscFlag02 As String
        Public Property MiscFlag03 As String
        Public Property MiscFlag04 As String
        Public Property MiscFlag05 As String
        Public Property MiscFlag06 As String
        Public Property MiscFlag07 As String
        Public Property MiscFlag08 As String
        Public Property MiscFlag09 As String
        Public Property MiscFlag10 As String
        Public Property Rfu As String
        Public Property AuditDate As String
        Public Property AuditTime As String
        Public Property AuditId As String
    End Class

    Public Class HrwfGlobalRouteForCreationDto
        Public Property SeqNo As String
        Public Property RouteId As String
        Public Property GroupId As String
        Public Property MiscFlag01 As String
        Public Property MiscFlag02 As String
        Public Property MiscFlag03 As String
        Public Property MiscFlag04 As String
        Public Property MiscFlag05 As String
        Public Property MiscFlag06 As String
        Public Property MiscFlag07 As String
        Public Property MiscFlag08 As String
        Public Property MiscFlag09 As String
        Public Property MiscFlag10 As String
        Public Property Rfu As String
    End Class

    ''' <summary>All of a function's global routes, replaced in one call.</summary>
    Public Class HrwfGlobalRouteRecForCreationDto
        Public Property GlobalRoutes As New List(Of HrwfGlobalRouteForCreationDto)
    End Class

End Namespace

Namespace TELTANORNetRestClients.DTO.HRSPay.Hrrq

    ''' <summary>An HRRQ variable that a rule's condition line can test.</summary>
    Public Class HrrqVariableDto
        Public Property VarName As String
        Public Property VarDesc As String
        Public Property VarFuncType1 As String
        Public Property VarType As String
        Public Property VarLoc As String
        Public Property VarLen As String
    End Class
End Namespace
