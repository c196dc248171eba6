''' <summary>
''' Packet creation at a node and the flits a node makes of a packet.
''' </summary>
Public Class TrafficTests

    ''' <summary>
    ''' Patterns used below are 0 uniform random, 1 tornado, 2 bit complement and 3 hot spot; the
    ''' other fixed values are read back by later tests.
    ''' </summary>
    Private Function Generator(pattern As Integer, numNodes As Integer, rate As Integer, Optional injectionType As Integer = 0) As FlowControl
        Return New FlowControl With {.NumNodes = numNodes, .trafficpattern = pattern, .injectionRate = rate,
            .injectionType = injectionType, .packetsize = 128, .clockcycle = 9,
            .hotspot_nodeSel = 7, .hotspot_trafficPercent = 50}
    End Function

    <Fact>
    Sub RateZeroNeverInjectsAndRateHundredAlwaysDoes()
        ' Rates act as a percentage, so at 0 and 100 each of the 1000 calls must agree.
        Dim never = Generator(0, 16, 0)
        Dim always = Generator(0, 16, 100)
        For i As Integer = 1 To 1000
            Assert.Null(never.packet_create(3))
            Assert.NotNull(always.packet_create(3))
        Next
    End Sub

    <Fact>
    Sub TornadoAndBitComplementGiveFixedDestinations()
        Assert.Equal(10, Generator(1, 16, 100).packet_create(3).destination)
        ' Bit complement flips every bit of the node id: with 16 nodes, 5 (0101) becomes 10
        ' (1010), and with 4 nodes, 1 (01) becomes 2 (10).
        Assert.Equal(10, Generator(2, 16, 100).packet_create(5).destination)
        Assert.Equal(2, Generator(2, 4, 100).packet_create(1).destination)
        ' Bit complement has no destination with 25 nodes: it says so and nothing is injected.
        Dim made As Object = 0
        ' 25 is not a power of two, so no bit complement exists; the call must show one message
        ' box and return Nothing, which replaces the starting 0 in made.
        Assert.Equal(1, MessageBoxesShownBy(Sub() made = Generator(2, 25, 100).packet_create(3)))
        Assert.Null(made)
    End Sub

    <Fact>
    Sub UniformRandomAndHotSpotNeverPickTheSource()
        Dim uniform = Generator(0, 4, 100)
        Dim hotspot = Generator(3, 16, 100)
        Dim hotspotHits As Integer = 0
        For i As Integer = 1 To 300
            Dim destination As Integer = uniform.packet_create(2).destination
            Assert.InRange(destination, 0, 3)
            Assert.NotEqual(2, destination)
            destination = hotspot.packet_create(2).destination
            Assert.NotEqual(2, destination)
            If destination = 7 Then hotspotHits += 1
            Assert.NotEqual(7, hotspot.packet_create(7).destination)
        Next
        ' With half of the traffic sent to node 7, about 150 of the 300 draws from node 2 should
        ' hit it, and 100 to 200 leaves room for chance.
        Assert.InRange(hotspotHits, 100, 200)
    End Sub

    <Fact>
    Sub InjectionTypeGivesAFlitOrAPacket()
        ' Injection type 0 returns a single Flit whose initial cycle is the generator's clock
        ' cycle 9.
        Dim flit As Flit = Generator(1, 16, 100, 0).packet_create(3)
        Assert.Equal(3, flit.Type)
        Assert.Equal(3, flit.source)
        Assert.Equal(9, flit.initial_cycle)
        Dim packet As Packet = Generator(1, 16, 100, 1).packet_create(3)
        Assert.Equal(128, packet.size)
        Assert.Equal(10, packet.destination)
    End Sub

    <Fact>
    Sub APacketBecomesHeadBodyAndTailFlits()
        My.Settings.buffersize = 4
        My.Settings.inputBuffer_options = 0
        Dim nodes = {New Node(0, 4, 3, 4, 0, 1, 0, 4, 1, False, 32), New Node(1, 4, 3, 4, 0, 1, 0, 4, 1, False, 32), New Node(2, 4, 3, 4, 0, 1, 0, 4, 1, False, 32)}
        ' Packet sizes 128, 32 and 40 give four flits, one flit and two flits, as the asserts
        ' below show.
        nodes(0).newPacket(New Packet(7, 0, 3, New SolidBrush(Color.Red), 0, 128))
        nodes(1).newPacket(New Packet(8, 1, 3, New SolidBrush(Color.Red), 0, 32))
        nodes(2).newPacket(New Packet(9, 2, 3, New SolidBrush(Color.Red), 0, 40))
        For Each node In nodes
            node.router.initBuffers()
            For i As Integer = 1 To 4
                node.sendNextFlit()
            Next
        Next
        Dim flits = nodes(0).router.buffer(0).b.Take(4).ToArray()
        ' Types 0, 1, 1 and 2 are head, body, body and tail, and sequence numbers count from 0
        ' within the packet.
        Assert.Equal({0, 1, 1, 2}, flits.Select(Function(f) f.Type))
        Assert.Equal({0, 1, 2, 3}, flits.Select(Function(f) f.seqNum))
        Assert.All(flits, Sub(f) Assert.Equal(7, f.packetID))
        Assert.Equal("8", nodes(1).router.buffer(0).ToString())
        ' A packet that fits in one flit gets the single Type 3.
        Assert.Equal(3, nodes(1).router.buffer(0).b(0).Type)
        ' A part-filled last flit is still sent.
        Assert.Equal("9, 9", nodes(2).router.buffer(0).ToString())
    End Sub
End Class
