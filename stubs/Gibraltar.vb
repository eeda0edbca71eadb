' Stand-in for the Gibraltar logging agent (Gibraltar.Agent), which is not to be had here. A session
' records the Trace messages written while it runs, with their severity; an Error or Critical
' message, or an unhandled exception on the UI thread (recorded as Critical), raises MessageAlert.
' Packager.SendToFile writes the recorded messages to a file.
Imports System.IO
Imports System.Threading

Namespace Gibraltar.Agent
    ''' <summary>
    ''' Lower values are more severe, as with TraceEventType.
    ''' </summary>
    Public Enum LogMessageSeverity
        Critical = TraceEventType.Critical
        [Error] = TraceEventType.Error
        Warning = TraceEventType.Warning
        Information = TraceEventType.Information
        Verbose = TraceEventType.Verbose
    End Enum

    Public Enum SessionCriteria
        ActiveSession
        AllSessions
    End Enum

    Public Class ListenerConfiguration
        Public Property ReportErrorsToUser As Boolean = True
    End Class

    Public Class AgentConfiguration
        Public ReadOnly Property Listener As New ListenerConfiguration
    End Class

    Public Class LogInitializingEventArgs
        Inherits EventArgs
        Public ReadOnly Property Configuration As New AgentConfiguration
    End Class

    Public Class LogMessageAlertEventArgs
        Inherits EventArgs
        Public ReadOnly Property TopSeverity As LogMessageSeverity
        Public ReadOnly Property Message As String

        Friend Sub New(ByVal severity As LogMessageSeverity, ByVal message As String)
            TopSeverity = severity
            Me.Message = message
        End Sub
    End Class

    Public NotInheritable Class Log
        Private Shared ReadOnly _messages As New List(Of String)
        Private Shared _listener As SessionListener
        Private Shared _sessions As Integer

        Public Shared Event Initializing As EventHandler(Of LogInitializingEventArgs)
        Public Shared Event MessageAlert As EventHandler(Of LogMessageAlertEventArgs)

        Public Shared Sub StartSession(ByVal caption As String)
            If _listener IsNot Nothing Then Return
            RaiseEvent Initializing(Nothing, New LogInitializingEventArgs)
            _sessions += 1
            Record(TraceEventType.Start, "Session " & _sessions & " started: " & caption)
            _listener = New SessionListener
            Trace.Listeners.Add(_listener)
            AddHandler Application.ThreadException, AddressOf OnThreadException
        End Sub

        Public Shared Sub EndSession(ByVal caption As String)
            If _listener Is Nothing Then Return
            RemoveHandler Application.ThreadException, AddressOf OnThreadException
            Trace.Listeners.Remove(_listener)
            _listener = Nothing
            Record(TraceEventType.Stop, "Session " & _sessions & " ended: " & caption)
        End Sub

        Friend Shared Function Messages(ByVal criteria As SessionCriteria) As String()
            SyncLock _messages
                Dim marker As String = "Session " & _sessions & " started"
                Dim first As Integer = If(criteria = SessionCriteria.ActiveSession, _messages.FindLastIndex(Function(m) m.Contains(marker)), 0)
                Return _messages.Skip(Math.Max(first, 0)).ToArray()
            End SyncLock
        End Function

        Friend Shared Sub Record(ByVal eventType As TraceEventType, ByVal message As String)
            SyncLock _messages
                _messages.Add(Now.ToString("s") & " " & eventType.ToString() & ": " & message)
            End SyncLock
            If eventType <= TraceEventType.Error Then
                RaiseEvent MessageAlert(Nothing, New LogMessageAlertEventArgs(CType(eventType, LogMessageSeverity), message))
            End If
        End Sub

        Private Shared Sub OnThreadException(ByVal sender As Object, ByVal e As ThreadExceptionEventArgs)
            Record(TraceEventType.Critical, e.Exception.ToString())
        End Sub

        Private Class SessionListener
            Inherits TraceListener

            Public Overrides Sub TraceEvent(ByVal eventCache As TraceEventCache, ByVal source As String, ByVal eventType As TraceEventType, ByVal id As Integer, ByVal format As String, ByVal ParamArray args() As Object)
                Record(eventType, If(args Is Nothing OrElse args.Length = 0, format, String.Format(format, args)))
            End Sub

            Public Overrides Sub TraceEvent(ByVal eventCache As TraceEventCache, ByVal source As String, ByVal eventType As TraceEventType, ByVal id As Integer, ByVal message As String)
                Record(eventType, message)
            End Sub

            Public Overrides Sub Write(ByVal message As String)
                Record(TraceEventType.Verbose, message)
            End Sub

            Public Overrides Sub WriteLine(ByVal message As String)
                Record(TraceEventType.Verbose, message)
            End Sub
        End Class
    End Class

    Public Class Packager
        ''' <summary>
        ''' Writes the chosen sessions' messages to the path with ".glp" added.
        ''' </summary>
        Public Sub SendToFile(ByVal criteria As SessionCriteria, ByVal markAsRead As Boolean, ByVal fullFileNamePath As String)
            ' The markAsRead flag is ignored, so a later call writes the same messages again,
            ' while Gibraltar's packager marks the sessions it sends as read.
            File.WriteAllLines(fullFileNamePath & ".glp", Log.Messages(criteria))
        End Sub
    End Class
End Namespace
