' Stands in for the UserInactivityMonitoring library (MonitorCreator, MonitorType, IInactivityMonitor),
' which can't be had here. Only the application's own keyboard and mouse input is watched.
Imports System.Windows.Forms

Namespace UserInactivityMonitoring

    Public Enum MonitorType
        ApplicationMonitor = 3
    End Enum

    Public Interface IInactivityMonitor
        Property Enabled As Boolean
        Property Interval As Double
        Property SynchronizingObject As System.ComponentModel.ISynchronizeInvoke
        Property MonitorKeyboardEvents As Boolean
        Property MonitorMouseEvents As Boolean
        Event Elapsed As System.Timers.ElapsedEventHandler
    End Interface

    Public Class MonitorCreator
        Public Shared Function CreateInstance(ByVal type As MonitorType) As IInactivityMonitor
            Return New ApplicationMonitor()
        End Function
    End Class

    ' Elapsed is raised once Interval ms pass with no watched input; any watched input starts the wait again.
    Friend Class ApplicationMonitor
        Implements IInactivityMonitor, IMessageFilter

        Private WithEvents timer As New System.Timers.Timer With {.AutoReset = False}
        Private isEnabled As Boolean

        Public Event Elapsed As System.Timers.ElapsedEventHandler Implements IInactivityMonitor.Elapsed
        Public Property MonitorKeyboardEvents As Boolean Implements IInactivityMonitor.MonitorKeyboardEvents
        Public Property MonitorMouseEvents As Boolean Implements IInactivityMonitor.MonitorMouseEvents

        Public Sub New()
            Application.AddMessageFilter(Me)
        End Sub

        Public Property Enabled As Boolean Implements IInactivityMonitor.Enabled
            Get
                Return isEnabled
            End Get
            Set(ByVal value As Boolean)
                isEnabled = value
                timer.Stop()
                If value Then timer.Start()
            End Set
        End Property

        Public Property Interval As Double Implements IInactivityMonitor.Interval
            Get
                Return timer.Interval
            End Get
            Set(ByVal value As Double)
                timer.Interval = value
            End Set
        End Property

        Public Property SynchronizingObject As System.ComponentModel.ISynchronizeInvoke Implements IInactivityMonitor.SynchronizingObject
            Get
                Return timer.SynchronizingObject
            End Get
            Set(ByVal value As System.ComponentModel.ISynchronizeInvoke)
                timer.SynchronizingObject = value
            End Set
        End Property

        Private Sub timer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles timer.Elapsed
            If isEnabled Then RaiseEvent Elapsed(Me, e)
        End Sub

        Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
            Select Case m.Msg
                Case &H100, &H104 ' WM_KEYDOWN, WM_SYSKEYDOWN
                    If MonitorKeyboardEvents Then Restart()
                Case &H200, &H201, &H204, &H207, &H20A ' WM_MOUSEMOVE, WM_LBUTTONDOWN, WM_RBUTTONDOWN, WM_MBUTTONDOWN, WM_MOUSEWHEEL
                    If MonitorMouseEvents Then Restart()
            End Select
            Return False
        End Function

        Private Sub Restart()
            If isEnabled Then
                timer.Stop()
                timer.Start()
            End If
        End Sub
    End Class

End Namespace
