Imports System.Reflection

''' <summary>
''' The toolbar and menu parts that issue the simulation's start, multi-cycle runs and windows.
''' </summary>
Public Class ToolbarTests

    <Fact>
    Sub LoadPutsTheClockAtCycleZero()
        My.Settings.StartUpWindowEnable = False
        Dim main As New MDIParent1()
        main.Show()
        Assert.Equal("Current Cycle = 0", main.CurrentCycleLabel.Text)
        main.Close()
    End Sub

    <Fact>
    Sub RunMultipleCyclesRunsCCperStepCycles()
        Dim main = StartNetwork(1, 16)
        main.ToolStripMultiRun.PerformClick()
        Assert.Equal("Current Cycle = 11", main.CurrentCycleLabel.Text)
        Assert.Equal(11, main.currentcycle)
        main.Close()
    End Sub

    <Fact>
    Sub RunNextCycleReopensTheWindowsAfterCloseAll()
        Dim main = StartNetwork(1, 16)
        main.CloseAllToolStripMenuItem.PerformClick()
        Assert.Empty(main.MdiChildren)
        main.ToolStripRun.PerformClick()
        Assert.Equal({"Network Flow Control", "Network Topology", "Statistics"}, main.MdiChildren.Select(Function(f) f.Text).OrderBy(Function(t) t))
        main.Close()
    End Sub

    <Fact>
    Sub ViewRoutingOpensARouterWindowThatDrawsAndClosesIt()
        Dim main = StartNetwork(1, 16)
        main.RoutingToolStripMenuItem.PerformClick()
        Dim window = Child(main, "Router Information")
        window.DrawToBitmap(New Bitmap(window.Width, window.Height), New Rectangle(0, 0, window.Width, window.Height))
        main.RoutingToolStripMenuItem.PerformClick()
        Assert.DoesNotContain(main.MdiChildren, Function(f) f.Text = "Router Information" AndAlso f.Visible)
        main.Close()
    End Sub

    <Fact>
    Sub DoubleClickOnRouteComputationShowsTheReadingMaterial()
        Dim main = StartNetwork(1, 16)
        main.RoutingWindowOpen(Topo(main).topology.TopNodes(5).router)
        Dim window As RoutingInfoForm = Child(main, "Router Information")
        GetType(Control).GetMethod("OnMouseDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).
            Invoke(window.RouteComp_label, {New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0)})
        Dim help = Application.OpenForms.OfType(Of HelpWindow)().Last()
        Assert.Equal("Route Computation", help.TitleText.Text)
        Assert.Contains("routing table", help.ReadingText.Text)
        help.Close()
        main.Close()
    End Sub

    <Fact>
    Sub BusSendsTheFlitsOfOneNodeInOrder()
        Dim main = StartNetwork(0, 16)
        Dim bus = Topo(main).bus1
        Dim node = bus.busNode(5)
        For id As Integer = 1 To 3
            bus.input_NewPacket(NewFlit(5, 9, id))
        Next
        ' The flit waiting for the bus is always the oldest one in the node's buffer, which is
        ' the one the bus takes out of the buffer when it is granted.
        Dim delivered As Integer = 0
        For cycle As Integer = 1 To 12
            main.ToolStripRun.PerformClick()
            delivered += bus.numPackets_leftNetwork
            If node.pipelinestage(1) IsNot Nothing Then Assert.Same(node.buffer(0).b(0), node.pipelinestage(1))
        Next
        Assert.Equal(3, delivered)
        main.Close()
    End Sub
End Class
