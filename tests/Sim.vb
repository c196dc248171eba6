Imports System.Text.RegularExpressions

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the program as a user does: settings first, then the main window and its toolbar.
''' </summary>
Friend Module Sim

    ''' <summary>
    ''' Opens the main window with the given network and, unless firstCycle is False, clicks Run
    ''' Next Cycle once, which builds the topology, flow-control and statistics windows. The
    ''' injection rate is 0, so only the flits a test injects travel.
    ''' </summary>
    Function StartNetwork(topologySel As Integer, numNodes As Integer, Optional injectionType As Integer = 0, Optional firstCycle As Boolean = True) As MDIParent1
        With My.Settings
            .StartUpWindowEnable = False
            .TopologySel = topologySel
            .NumNodes = numNodes
            .InjectionType = injectionType
            .InjRate = 0
            .TrafficPattern = 0
            .inputBuffer_options = 0
            .bufferDesign = 3
            .buffersize = 4
            .linklatency = 1
            .routerPipelineType = 0
            .numRouterPipeStages = 4
            .creditbasedONbox = False
            .packetsize = 128
            .flitsize = 32
            .CCperStep = 10
        End With
        Dim main As New MDIParent1()
        main.Show()
        If firstCycle Then main.ToolStripRun.PerformClick()
        Return main
    End Function

    Function Child(main As MDIParent1, title As String) As Form
        Return main.MdiChildren.First(Function(f) f.Text = title)
    End Function

    Function Topo(main As MDIParent1) As TopologyForm
        Return Child(main, "Network Topology")
    End Function

    ''' <summary>
    ''' Raises one of a control's events, e.g. "OnPaint", as the window system would.
    ''' </summary>
    Sub Raise(control As Control, onEvent As String, args As EventArgs)
        GetType(Control).GetMethod(onEvent, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(control, {args})
    End Sub

    ''' <summary>
    ''' Runs action, closing each message box it shows, and returns how many it showed.
    ''' </summary>
    Function MessageBoxesShownBy(action As Action) As Integer
        Dim shown As Integer = 0
        Using answer As New Timer With {.Interval = 50}
            AddHandler answer.Tick, Sub()
                                        For Each box In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToArray()
                                            shown += 1
                                            box.Close()
                                        Next
                                    End Sub
            answer.Start()
            action()
        End Using
        Return shown
    End Function

    ''' <summary>
    ''' Paints a control, such as a window's drawing area, into a bitmap as the window system would.
    ''' </summary>
    Function Painted(area As Control) As Bitmap
        Dim result As New Bitmap(area.Width, area.Height)
        Using g = Graphics.FromImage(result)
            Raise(area, "OnPaint", New PaintEventArgs(g, area.ClientRectangle))
        End Using
        Return result
    End Function

    Function NewFlit(source As Integer, destination As Integer, Optional id As Integer = 1) As Flit
        Return New Flit(3, id, 0, source, destination, New SolidBrush(Color.Red), 0)
    End Function

    ''' <summary>
    ''' Clicks Run Next Cycle until the active network reports a flit leaving, and returns the
    ''' nodes the flit arrived at, in order, read from the flow-control log.
    ''' </summary>
    Function RunUntilDelivered(main As MDIParent1, flit As Flit) As Integer()
        For cycle As Integer = 1 To 60
            main.ToolStripRun.PerformClick()
            If Topo(main).topology.numFlits_leftNetwork > 0 Then
                Dim log As String = CType(Child(main, "Network Flow Control"), FlowControl).RichTextBox1.Text
                Return Regex.Matches(log, "Flit" & flit.packetID & " arrived at node(\d+)\.").Cast(Of Match)().
                    Select(Function(m) CInt(m.Groups(1).Value)).Reverse().ToArray()
            End If
        Next
        Throw New Exception("flit " & flit.packetID & " never left the network")
    End Function
End Module
