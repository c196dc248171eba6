''' <summary>
''' Holds one port side's buffers. Each buffer has numVCs virtual channels, and each channel has
''' sliceSize stage slots that a flit moves through before it is removed.
''' </summary>
Public Class queueBuffers
    Public isInput As Boolean               'This paramter indicates if this entire collection of buffers should be handled as input (true) or output (false)
    Public numBuffers As Integer            'number of buffers
    Public numVCs As Integer                'the number of virtual channels
    Public numRows As Integer               'row dimension of the buffer array
    Public numCols As Integer               'column dimension of the buffer array
    Public VCsperBuffer As Integer          'same as numRows
    Public sliceSize As Integer             'As some routing algorithms (like minimal adaptive) may have different latencies depending on
    'what direction of the ports are used (assumed by me because the #Stages from IA-IB in ibuf is NOT the same as from IA-OA in obuf)
    'the bufferslice is like a "datapath" in the architecture of a legup auto-generated hardware part.....
    Public bufferUsageTable(,) As Integer   'Indicates how many VCs in a buffer have a flit. usage(0,1) = 5 would mean: VC(0)(1) has 5 flits.
    Public bufferStateTable() As Integer    'Indicates if a VC has a flit (bufferStateTable(0) = 1) or not (bufferStateTable(0) = 0)
    Public buffer(,,) As flit               'the buffer(bufferPos,vcPos,sliceLatency)
    Public feedback(,,,) As Integer         'feedback(source (lane), bufferPos, VCpos, sliceLatency)
    Public start_vc() As Integer            'Store the bufferstate (= occupation) prior to the stages
    Public start_vc_feedback(,) As Integer  'Stores the stage occupation at the start time (propagating) of the cycle. feedback(bufferPos, VCpos)

    Dim debug As New debug(1)               'debug class

    'The constructor has these input parameters because ibuf and obuf have different sizes as is previously
    'mentioned. It is therefore necessary that the constructor can handle these variations.
    Public Sub New(ByVal isIn As Boolean, ByVal numOfBuf As Integer, ByVal numOfVCs As Integer, ByVal numOfCols As Integer, buffersperstage As Integer, stagelatency As Integer)
        isInput = isIn
        numBuffers = numOfBuf
        numVCs = numOfVCs
        ' One column more than numOfCols, so the usage table spans indices 0..numOfCols; numOfCols
        ' = 4 gives 5 columns.
        numCols = numOfCols + 1                                     'constructor for the bufferusagetable
        numRows = buffersperstage
        VCsperBuffer = buffersperstage
        ' One slot more than the stage latency, so a latency of 0 still gives slot 0; a latency of
        ' 2 gives slots 0, 1 and 2.
        sliceSize = stagelatency + 1                                'The role of a bufferslice is like a "datapath", when a flit is accepted,
        'it is inserted in the first "datapath", then propagated to the next stage
        'until it is processed in the final stage. Then it is removed in the next cycle.
        ReDim bufferUsageTable(numBuffers - 1, numCols - 1)         'Instantiate the 2d bufferUsageTable
        ReDim bufferStateTable(numBuffers - 1)                      'Instantiate the 1d bufferStateTable
        ReDim buffer(numBuffers - 1, numVCs - 1, sliceSize - 1)     'Instantiate the 3d buffer
        ReDim feedback(numBuffers - 1, numBuffers - 1, numRows - 1, sliceSize - 1)
        ReDim start_vc(numBuffers - 1)
        ReDim start_vc_feedback(numBuffers - 1, numVCs - 1)

        Dim bufPos As Integer
        Dim VCPos As Integer

        Dim sliceLat As Integer

        'Initialize the bufferUsageTable
        For bufPos = 0 To numBuffers - 1
            For VCPos = 0 To numCols - 1
                bufferUsageTable(bufPos, VCPos) = 0
            Next
        Next

        'Initialize the 2d feedback
        For bufPos = 0 To numBuffers - 1
            For VCPos = 0 To numVCs - 1
                ' False stored in an Integer array becomes 0, so both snapshots start as
                ' unoccupied.
                start_vc_feedback(bufPos, VCPos) = False
            Next
        Next

        'Initialize the boolean start_vc which stores the bufferstate (= occupation) before the propagation of the stages.
        For bufPos = 0 To numBuffers - 1
            start_vc(bufPos) = False
        Next

        'initialize the 4d array feedback
        For bufPos = 0 To numBuffers - 1
            For VCPos = 0 To numRows - 1
                For sliceLat = 0 To sliceSize - 1

                    'Disable all the feedback from this current (feedback(sourcebuffer, buffer, VC, sliceLat)-variable)
                    For bufPos2 = 0 To numBuffers - 1

                        feedback(bufPos2, bufPos, VCPos, sliceLat) = 0

                    Next

                Next
            Next
        Next

        'initialize the 3d buffer
        For bufPos = 0 To numBuffers - 1
            For VCPos = 0 To numVCs - 1
                For sliceLat = 0 To sliceSize - 1

                    'empty the buffer
                    buffer(bufPos, VCPos, sliceLat) = New flit()

                    'disable all the set flags
                    buffer(bufPos, VCPos, sliceLat).eSet = 0

                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' Clears only the start-of-cycle snapshots. Buffer contents, the usage and state tables and
    ''' feedback are left as they are.
    ''' </summary>
    Public Sub resetStartVC()
        Dim bufPos As Integer
        Dim VCPos As Integer

        'Initialize the 2d feedback
        For bufPos = 0 To numBuffers - 1
            For VCPos = 0 To numVCs - 1
                start_vc_feedback(bufPos, VCPos) = False
            Next
        Next

        'Initialize the boolean start_vc which stores the bufferstate (= occupation) before the propagation of the stages.
        For bufPos = 0 To numBuffers - 1
            start_vc(bufPos) = False
        Next
    End Sub
End Class
