''' <summary>
''' Holds on/off switches for debug message boxes: one field per area, plus arrays indexed by node
''' number. All switches start off. FBfly's debugMsg shows per-node messages only when init_fbfly
''' and that node's init_node entry are both set.
''' </summary>
Public Class debug

    Public mode_DrawingOnly As Boolean = False
    Public mode_labelLinks As Boolean = False
    Public flow_control_MDIParent1 As Boolean = False
    Public flow_control_bus1 As Boolean = False
    Public flow_control_topology As Boolean = False
    Public flow_control_node(0) As Boolean
    Public flow_control_buffer As Boolean = False
    Public buffer_status_empty As Boolean = False
    Public buffer_status_full As Boolean = False
    Public flow_control_dropped_flits As Boolean = False
    Public drawing_topForm_toplevel As Boolean = False
    Public drawing_topForm_nodes As Boolean = False
    Public drawing_topForm_links As Boolean = False
    Public drawing_topForm_check_error As Boolean = False
    Public drawing_routerForm As Boolean = False
    Public init_mesh As Boolean = False
    Public init_torus As Boolean = False
    Public init_bus As Boolean = False
    Public init_fbfly As Boolean = False
    Public init_node(0) As Boolean
    Public init_node_routingtable(0) As Boolean
    Public stat_create_dropped_flits As Boolean = False

    Public Sub New(ByVal numNodes As Integer)
        ' ReDim without Preserve gives upper bound numNodes, so each array has numNodes + 1
        ' entries and any earlier contents are discarded.
        ReDim flow_control_node(numNodes)
        ReDim init_node(numNodes)
        ReDim init_node_routingtable(numNodes)
        For x = 0 To numNodes - 1
            flow_control_node(x) = False
            init_node(x) = False
            init_node_routingtable(x) = False
        Next
        init_node(0) = False
        init_node_routingtable(0) = False
        flow_control_node(0) = False
    End Sub

End Class
