Imports System.Math
''' <summary>
''' Per-node table indexed by destination node ID, where nextHop holds the outgoing link ID toward
''' that node. It is filled either by initStaticTable for a fixed layout or one entry at a time
''' through checkTableEntry and setTableEntry.
''' </summary>
Public Class routerTable
    Public router_id(0) As Integer      'the destination node
    Public cost(0) As Integer           'the cost to travel to the destination node
    Public nextHop(0) As Integer        'the next hop to go to (generaly this is the neighbour node ID), HOWEVER also if the current node happens
    'to be the destination node, this value will be that current node ID.
    Private routingAlgorithm As Integer 'The routing algorithm: 0 = XY
    Public numberNodes As Integer       'The number of nodes
    Public myNodeID As Integer       'The ID of the node to which this routing table is associated with.
    'This variable is used to check whether you arrived at your destination or not.
    Dim debug As debug

    Dim top(2) As Integer               'The directional link IDs.
    Dim bot(2) As Integer               'Same as top
    Dim right(2) As Integer             'Same as top
    Dim left(2) As Integer              'Same as top

    'Constructor
    Sub New(ByVal numNodes As Integer, ByVal nodeID As Integer, ByVal routeAlgorithmIN As Integer)
        debug = New debug(numNodes)
        ' ReDim zero-fills these arrays, so every nextHop starts at 0 until it is set. Every cost
        ' starts at the highest value, so the first route offered for a node is taken.
        ReDim router_id(numNodes - 1)
        ReDim cost(numNodes - 1)
        ReDim nextHop(numNodes - 1)
        For i = 0 To numNodes - 1
            cost(i) = Integer.MaxValue
        Next
        numberNodes = numNodes
        myNodeID = nodeID
        routingAlgorithm = routeAlgorithmIN
    End Sub

    'Sets 1 entry in the routing table for a specific source node (on the output port where this message came in)
    Sub setTableEntry(ByVal source As Integer, ByVal accumulatedCost As Integer, ByVal sourceLink As Integer)
        ' Overwrites without comparing; checkTableEntry decides whether this call should happen.
        ' source must be in 0..numberNodes-1.
        router_id(source) = source
        cost(source) = accumulatedCost
        nextHop(source) = sourceLink
    End Sub

    'This function checks if you want to update an entry of the routing table. If the new cost is less
    'than the present, then we want to update the lookup table.
    'If this function returns true, then start with setTableEntry(), else stop.
    Function checkTableEntry(ByVal source As Integer, ByVal accumulatedCost As Integer, ByVal sourcelink As Integer)
        ' Strictly less, so an equal-cost route never replaces the stored one and the first entry
        ' at a given cost is kept.
        If accumulatedCost < cost(source) Then         'If the new cost is less than the present, then you want to update the lookup table
            Return True
        Else
            Return False
        End If
    End Function

    'Initialize the table upon system initialization for a static topology.
    Sub initStaticTable(ByVal topologySel As Integer, ByVal numlinks As Integer, ByVal links() As linkStatus)

        'Subtable for MESH and TORUS
        Dim networkColumn(numberNodes) As Integer
        Dim networkRow(numberNodes) As Integer

        'initialize the directional variables
        instantiate_dirVariables(numlinks, links)
        debugMsg(0)

        ' The grid side is Sqrt(numberNodes), with IDs laid out row by row on a square. With 16
        ' nodes (side 4), node 6 gets myNodeColumn = 2 and myNodeRow = 1.
        Dim myNodeColumn As Integer = ((myNodeID) Mod (Sqrt(numberNodes)))     'Keeps track of which column the node is on
        Dim myNodeRow As Integer = (myNodeID \ (Sqrt(numberNodes)))      'Keeps track of which row the node is on
        Dim i As Integer

        'Initialize the MESH and TORUS network Rows and Columns arrays (allows you to print out the network layout)
        For i = 0 To numberNodes - 1
            router_id(i) = i
            networkColumn(i) = ((i) Mod (Sqrt(numberNodes)))
            networkRow(i) = (i \ (Sqrt(numberNodes)))
        Next
        debugMsg(1)

        If (routingAlgorithm = 0) Then              'This routing algorithm is based on XY routing
            debugMsg(2)

            ' Mesh: X is resolved first. Once the column matches, a smaller ID lies in a lower row
            ' index and goes top, and a larger ID goes bot. The node's own entry is 0.
            If topologySel = 1 Then
                For i = 0 To numberNodes - 1          'We want to go through all the nodes and look where it needs to go
                    If (networkColumn(i) > myNodeColumn) Then        'We initially want to travel to the proper column
                        nextHop(i) = right(0)
                    ElseIf (networkColumn(i) < myNodeColumn) Then
                        nextHop(i) = left(0)
                    ElseIf (i < myNodeID) Then
                        nextHop(i) = top(0)
                    ElseIf (i > myNodeID) Then
                        nextHop(i) = bot(0)
                    Else
                        nextHop(i) = 0                                        'Use when currentNodeID = DestinationID
                    End If
                Next
                debugMsg(3)

            ElseIf topologySel = 2 Then     'TORUS
                Dim numNodesEast As Integer                             'Keeps track of how many nodes we need to go on that specific row
                Dim numNodesWest As Integer
                Dim numNodesSouth As Integer                             'Keeps track of how many nodes we need to go on that specific column
                Dim numNodesNorth As Integer
                Dim index As Integer
                Dim current As Integer

                For index = 0 To numberNodes - 1          'We want to go through all the nodes and look where it needs to go
                    'reset the variables
                    numNodesEast = 0
                    numNodesWest = 0
                    numNodesSouth = 0
                    numNodesNorth = 0

                    'determine how many nodes to go East
                    current = networkColumn(index)
                    ' Counts +1 steps, wrapping at the side length, from the destination column
                    ' back to this node's column; this is the hop count going left. The loop
                    ' always ends because both values lie in 0..side-1.
                    Do Until current = myNodeColumn
                        numNodesEast = numNodesEast + 1
                        current = (current + 1) Mod (Sqrt(numberNodes))
                    Loop

                    current = networkColumn(index)

                    'determine how many nodes to go West
                    Do Until current = myNodeColumn
                        numNodesWest = numNodesWest + 1
                        If (current = 0) Then                                      'check to see if you are at the 0,0 node
                            current = Sqrt(numberNodes) - 1                                'if you are at 0,0 node, then you wan the highest column value
                        Else                                                    'if you are not at the 0,0 node you just want the next column down
                            current = current - 1
                        End If
                    Loop

                    'determine which way to go left or right
                    If (numNodesWest <> 0) And (numNodesEast < numNodesWest) Then
                        nextHop(index) = left(0)
                    ElseIf (numNodesWest <> 0) Then
                        nextHop(index) = right(0)
                    Else          'You don't have to move in the x direction
                        current = networkRow(index)
                        'determine how many nodes to go South
                        Do Until current = myNodeRow
                            numNodesSouth = numNodesSouth + 1
                            current = (current + 1) Mod (Sqrt(numberNodes))
                        Loop

                        current = networkRow(index)

                        'determine how many nodes to go North
                        Do Until current = myNodeRow
                            numNodesNorth = numNodesNorth + 1
                            If (current = 0) Then                                      'check to see if you are at the 0,0 node
                                current = Sqrt(numberNodes) - 1                                'if you are at 0,0 node, then you wan the highest column value
                            Else                                                    'if you are not at the 0,0 node you just want the next column down
                                current = current - 1
                            End If
                        Loop

                        'determine which way to go top or bottom
                        If (numNodesNorth <> 0) And (numNodesSouth < numNodesNorth) Then
                            nextHop(index) = top(0)
                        ElseIf (numNodesNorth <> 0) Then
                            nextHop(index) = bot(0)
                        End If
                    End If

                Next
                debugMsg(4)

            ElseIf topologySel = 3 Then
                For i = 0 To numberNodes - 1          'We want to go through all the nodes and look where it needs to go

                    If (networkColumn(i) > myNodeColumn) Then        'We initially want to travel to the proper column
                        If ((networkColumn(i) - myNodeColumn) = 3) Then
                            nextHop(i) = right(2)
                        ElseIf ((networkColumn(i) - myNodeColumn) = 2) Then
                            nextHop(i) = right(1)
                        Else
                            nextHop(i) = right(0)
                        End If

                    ElseIf (networkColumn(i) < myNodeColumn) Then
                        If ((myNodeColumn - networkColumn(i)) = 3) Then
                            nextHop(i) = left(2)
                        ElseIf ((myNodeColumn - networkColumn(i)) = 2) Then
                            nextHop(i) = left(1)
                        Else
                            nextHop(i) = left(0)
                        End If

                    ElseIf (i > myNodeID) Then
                        If ((networkRow(i) - myNodeRow) = 3) Then
                            nextHop(i) = bot(2)
                        ElseIf ((networkRow(i) - myNodeRow) = 2) Then
                            nextHop(i) = bot(1)
                        Else
                            nextHop(i) = bot(0)
                        End If

                    ElseIf (i < myNodeID) Then 'Go to the proper row now
                        If ((myNodeRow - networkRow(i)) = 3) Then
                            nextHop(i) = top(2)
                        ElseIf ((myNodeRow - networkRow(i)) = 2) Then
                            nextHop(i) = top(1)
                        Else
                            nextHop(i) = top(0)
                        End If

                    Else 'The node ID is equal to the network ID, so exit
                        nextHop(i) = 0
                    End If
                Next
                debugMsg(5)

            Else
                ' With a bad selector, nextHop is left unchanged, although router_id has already
                ' been filled above.
                MsgBox("Error in RoutingTable initialization. Incorrect Topology selection.")
            End If
        Else
            MsgBox("Error in RoutingTable initialization. Incorrect Routing Algorithm selection.")
        End If
    End Sub

    'Initialize the links for the 3 hops
    Sub instantiate_dirVariables(ByVal numlinks As Integer, ByVal links() As linkStatus)
        Dim i As Integer

        For i = 0 To numlinks - 1
            If ((links(i).direction = "Left") Or (links(i).direction = "Left0")) Then
                left(0) = links(i).linkID
            ElseIf (links(i).direction = "Left1") Then
                left(1) = links(i).linkID
            ElseIf (links(i).direction = "Left2") Then
                left(2) = links(i).linkID

            ElseIf ((links(i).direction = "Right") Or (links(i).direction = "Right0")) Then
                right(0) = links(i).linkID
            ElseIf (links(i).direction = "Right1") Then
                right(1) = links(i).linkID
            ElseIf (links(i).direction = "Right2") Then
                right(2) = links(i).linkID

            ElseIf ((links(i).direction = "Top") Or (links(i).direction = "Top0")) Then
                top(0) = links(i).linkID
            ElseIf (links(i).direction = "Top1") Then
                top(1) = links(i).linkID
            ElseIf (links(i).direction = "Top2") Then
                top(2) = links(i).linkID

            ElseIf ((links(i).direction = "Bottom") Or (links(i).direction = "Bottom0")) Then
                bot(0) = links(i).linkID
            ElseIf (links(i).direction = "Bottom1") Then
                bot(1) = links(i).linkID
            ElseIf (links(i).direction = "Bottom2") Then
                bot(2) = links(i).linkID
            End If
        Next
    End Sub

    Function getNextHop(ByVal DestinationNode As Integer)
        ' There is no range check, so a destination outside 0..numberNodes-1 throws
        ' IndexOutOfRangeException.
        Return nextHop(DestinationNode)
    End Function

    Public Overrides Function ToString() As String
        Dim output As String = "Network_id     cost      nextHop" + vbNewLine
        Dim entry As Integer

        For entry = 0 To numberNodes - 1
            output = output + "    " + CStr(router_id(entry)) + "                     " + CStr(cost(entry)) + "              " + CStr(nextHop(entry)) + vbNewLine
        Next

        Return output
    End Function

    ''' <summary>
    ''' msgIndex must be 0..5. A message is shown only when init_node_routingtable(myNodeID) is
    ''' True.
    ''' </summary>
    Private Sub debugMsg(ByVal msgIndex As Integer)
        Dim msg(5) As String
        msg(0) = "Initialize RoutingTable" + CStr(myNodeID) + ": 1 : Directional link variables were loaded. (source: routerTable.vb)"
        msg(1) = "Initialize RoutingTable" + CStr(myNodeID) + ": 2 : Router column and row positions were calculated. (source: routerTable.vb)"
        msg(2) = "Initialize RoutingTable" + CStr(myNodeID) + ": 3 : X,Y routing was selected for use. (source: routerTable.vb)"
        msg(3) = "Initialize RoutingTable" + CStr(myNodeID) + ": MESH : Next hops were calculated for all destinations. (source: routerTable.vb)"
        msg(4) = "Initialize RoutingTable" + CStr(myNodeID) + ": TORUS : Next hops were calculated for all destinations. (source: routerTable.vb)"
        msg(5) = "Initialize RoutingTable" + CStr(myNodeID) + ": FBFLY : Next hops were calculated for all destinations. (source: routerTable.vb)"

        If (debug.init_node_routingtable(myNodeID) = True) Then
            MsgBox(msg(msgIndex))
        End If
    End Sub
End Class
