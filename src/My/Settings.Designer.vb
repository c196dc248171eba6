Option Strict On
Option Explicit On

Namespace My

    ''' <summary>
    ''' The simulator's user-scoped settings. They are saved when the application shuts down if
    ''' SaveMySettingsOnExit is set.
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Private Shared addedHandler As Boolean

        Private Shared addedHandlerLockObject As New Object

        Private Shared Sub AutoSaveSettings(sender As Global.System.Object, e As Global.System.EventArgs)
            If My.Application.SaveMySettingsOnExit Then
                My.Settings.Save()
            End If
        End Sub

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("1")>
        Public Property TopologySel() As Integer
            Get
                Return CType(Me("TopologySel"), Integer)
            End Get
            Set(value As Integer)
                Me("TopologySel") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("16")>
        Public Property NumNodes() As Integer
            Get
                Return CType(Me("NumNodes"), Integer)
            End Get
            Set(value As Integer)
                Me("NumNodes") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("30")>
        Public Property NodeSize() As Integer
            Get
                Return CType(Me("NodeSize"), Integer)
            End Get
            Set(value As Integer)
                Me("NodeSize") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("20")>
        Public Property LinkSize() As Integer
            Get
                Return CType(Me("LinkSize"), Integer)
            End Get
            Set(value As Integer)
                Me("LinkSize") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property RoutingSel() As Integer
            Get
                Return CType(Me("RoutingSel"), Integer)
            End Get
            Set(value As Integer)
                Me("RoutingSel") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property TrafficPattern() As Integer
            Get
                Return CType(Me("TrafficPattern"), Integer)
            End Get
            Set(value As Integer)
                Me("TrafficPattern") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("10")>
        Public Property InjRate() As Integer
            Get
                Return CType(Me("InjRate"), Integer)
            End Get
            Set(value As Integer)
                Me("InjRate") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property InjectionType() As Integer
            Get
                Return CType(Me("InjectionType"), Integer)
            End Get
            Set(value As Integer)
                Me("InjectionType") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("10")>
        Public Property CCperStep() As Integer
            Get
                Return CType(Me("CCperStep"), Integer)
            End Get
            Set(value As Integer)
                Me("CCperStep") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("20")>
        Public Property HotSpotRate() As Integer
            Get
                Return CType(Me("HotSpotRate"), Integer)
            End Get
            Set(value As Integer)
                Me("HotSpotRate") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property hotspot_select() As Integer
            Get
                Return CType(Me("hotspot_select"), Integer)
            End Get
            Set(value As Integer)
                Me("hotspot_select") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property inputBuffer_options() As Integer
            Get
                Return CType(Me("inputBuffer_options"), Integer)
            End Get
            Set(value As Integer)
                Me("inputBuffer_options") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("3")>
        Public Property bufferDesign() As Integer
            Get
                Return CType(Me("bufferDesign"), Integer)
            End Get
            Set(value As Integer)
                Me("bufferDesign") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property flowContrlSel() As Integer
            Get
                Return CType(Me("flowContrlSel"), Integer)
            End Get
            Set(value As Integer)
                Me("flowContrlSel") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("4")>
        Public Property buffersize() As Integer
            Get
                Return CType(Me("buffersize"), Integer)
            End Get
            Set(value As Integer)
                Me("buffersize") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("1")>
        Public Property linklatency() As Integer
            Get
                Return CType(Me("linklatency"), Integer)
            End Get
            Set(value As Integer)
                Me("linklatency") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property routerPipelineType() As Integer
            Get
                Return CType(Me("routerPipelineType"), Integer)
            End Get
            Set(value As Integer)
                Me("routerPipelineType") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("4")>
        Public Property numRouterPipeStages() As Integer
            Get
                Return CType(Me("numRouterPipeStages"), Integer)
            End Get
            Set(value As Integer)
                Me("numRouterPipeStages") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("128")>
        Public Property packetsize() As Integer
            Get
                Return CType(Me("packetsize"), Integer)
            End Get
            Set(value As Integer)
                Me("packetsize") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("32")>
        Public Property flitsize() As Integer
            Get
                Return CType(Me("flitsize"), Integer)
            End Get
            Set(value As Integer)
                Me("flitsize") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("32")>
        Public Property phitsize() As Integer
            Get
                Return CType(Me("phitsize"), Integer)
            End Get
            Set(value As Integer)
                Me("phitsize") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property CyclesBox() As Boolean
            Get
                Return CType(Me("CyclesBox"), Boolean)
            End Get
            Set(value As Boolean)
                Me("CyclesBox") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property HopsBox() As Boolean
            Get
                Return CType(Me("HopsBox"), Boolean)
            End Get
            Set(value As Boolean)
                Me("HopsBox") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property bwbox() As Boolean
            Get
                Return CType(Me("bwbox"), Boolean)
            End Get
            Set(value As Boolean)
                Me("bwbox") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property Throughputbox() As Boolean
            Get
                Return CType(Me("Throughputbox"), Boolean)
            End Get
            Set(value As Boolean)
                Me("Throughputbox") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property droppedFlitbox() As Boolean
            Get
                Return CType(Me("droppedFlitbox"), Boolean)
            End Get
            Set(value As Boolean)
                Me("droppedFlitbox") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property StartUpWindowEnable() As Boolean
            Get
                Return CType(Me("StartUpWindowEnable"), Boolean)
            End Get
            Set(value As Boolean)
                Me("StartUpWindowEnable") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property areabox() As Boolean
            Get
                Return CType(Me("areabox"), Boolean)
            End Get
            Set(value As Boolean)
                Me("areabox") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property powerbox() As Boolean
            Get
                Return CType(Me("powerbox"), Boolean)
            End Get
            Set(value As Boolean)
                Me("powerbox") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property creditbasedONbox() As Boolean
            Get
                Return CType(Me("creditbasedONbox"), Boolean)
            End Get
            Set(value As Boolean)
                Me("creditbasedONbox") = value
            End Set
        End Property
    End Class

    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.ENoCs_1._0.My.MySettings
            Get
                Return Global.ENoCs_1._0.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
