' Adds an extension method that builds a display label from an association record's three
' identifiers, joined by hyphens.
Imports TELTANORNetRestClients.DTO.HRSPay

Module HrwfAssociationExtensions

    <System.Runtime.CompilerServices.Extension>
    Public Function GetDisplayName(record As HrwfAssociationDto) As String
        ' Each part is padded to at least eight characters but never cut, so "AB" becomes "AB"
        ' plus six spaces.
        Return record.FunctionId.PadRight(8) + "-" + record.AssociationType.PadRight(8) + "-" + record.AssociationId.PadRight(8)
    End Function
End Module
