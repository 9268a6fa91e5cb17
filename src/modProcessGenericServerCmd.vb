Imports TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy
Friend Module modProcessGenericServerCmd

    ''' <summary>
    ''' Routes a server reply first by its command code and then by its status code. A reply with a
    ''' command code other than "01" passes through with no action.
    ''' </summary>
    Friend Sub ProcessGenericServerCmd(ByVal sender As Object, ByRef MH As MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.ServerRequestStatus)
        ''========================================================================
        '   Procedure   :   ProcessGenericServerCmd()
        '   Description :   Processes a generic server command reply by its
        '                   command and status codes.
        '   Parameters  :   sender      - identifies where to deliver the data the server returns
        '                   MH          - the incoming mesage structure
        '                   strInfo     - the data returned from the server
        '   Returns     :   Nothing
        '========================================================================
        Static State As Integer = 0

        Select Case MH.strCmd
            Case "01"   '   MH.strCmd : cmd reflects command
                ' Status codes are compared as exact strings, so "0" or " 0" will not match "00".
                Select Case MH.strStatus    '   MH.strStatus : status reflects success or fail
                    Case "00"
                    Case "01"
                End Select
        End Select
    End Sub
End Module
