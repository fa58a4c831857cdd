''' <summary>
''' A node that asked to be bound, as the unbound-node list holds it.
''' </summary>
Public Class UnboundNode
    Public ESN As String = ""
    Public Neighbor As String = ""
    Public NewNodeID As String = ""
    Public NumberOfHops As String = ""

    ''' <summary>
    ''' The list shows each node by its ESN.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return ESN
    End Function
End Class
