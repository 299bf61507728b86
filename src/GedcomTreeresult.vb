''' <summary>
''' used to pass the return parameters to gedcom tree searching routines
''' </summary>
Public Structure GedcomTreeresult
    ''' <summary>
    ''' Copying this structure copies NodePtr's reference, not the node.
    ''' </summary>
    Public ErrorCode As Integer
    Public NodePtr As clsGEDCOMNode
End Structure
