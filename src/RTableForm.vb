' Displays one router's routing table: nodeIn must be assigned before the form loads, and each
' table entry then becomes a grid row pairing router_id with nextHop.
Imports System.Windows.Forms
Public Class RTableForm
    Public nodeIn As Router
    Public numNodes As Integer
    Private Sub RTableForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Form exists to view the routing table for each node at simulation time
        Dim table1 As routerTable = nodeIn.table
        numNodes = table1.numberNodes
        Me.Text() = "Routing Table: Node" & nodeIn.NodeID
        ' With numberNodes of zero the loop never runs and the grid stays empty.
        For i = 0 To numNodes - 1
            Me.DataGridView1.Rows.Add(table1.router_id(i), table1.nextHop(i))
        Next 'i
    End Sub


    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub
End Class
