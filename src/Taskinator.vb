' Runs a function on a background thread and, through a Timer ticking every 200 milliseconds,
' hands its result to a follow-up action once it completes. Both Run overloads reset the shared
' fields first, so one instance tracks only its latest task; the worker writes result or failure
' and then sets taskFinished, which the timer handler checks.
Imports Gizmox.WebGUI.Forms

Public Class Taskinator

    Private taskFinished As Boolean
    Private result As Object
    Private followUp As Action(Of Object)
    Private failure As Exception

    ''' <summary>
    ''' args reaches the worker wrapped in an Args value together with the function.
    ''' </summary>
    Public Sub Run(longRunningTask As Funct, args As Object, followUpAction As Action(Of Object))
        taskFinished = False
        result = Nothing
        failure = Nothing
        followUp = followUpAction

        Dim t As New Threading.Thread(
            Sub(a)
                RunLongTask(a)
            End Sub
        )

        Dim timer As New Timer() With {
            .Interval = 200,
            .Enabled = True
        }

        t.Start(New Args() With {.LongRunnigTask = longRunningTask, .Params = args})
        AddHandler timer.Tick, AddressOf RunAfter
    End Sub

    Private Sub RunLongTask(args As Args)
        Try
            result = args.LongRunnigTask(args.Params)
        Catch ex As Exception
            failure = ex
        End Try
        taskFinished = True
    End Sub

    Public Delegate Function Funct(args As Object) As Object
    Private Structure Args
        Public Property LongRunnigTask As Funct
        Public Property Params As Object
    End Structure

    Public Sub Run(longRunningTask As FunctNoParams, followUpAction As Action(Of Object))
        taskFinished = False
        result = Nothing
        failure = Nothing
        followUp = followUpAction

        Dim t As New Threading.Thread(
            AddressOf RunLongTaskWithouParams
        )

        Dim timer As New Timer() With {
            .Interval = 200,
            .Enabled = True
        }

        t.Start(longRunningTask)
        AddHandler timer.Tick, AddressOf RunAfter
    End Sub

    Private Sub RunLongTaskWithouParams(task As FunctNoParams)
        Try
            result = task()
        Catch ex As Exception
            failure = ex
        End Try
        taskFinished = True
    End Sub

    Public Delegate Function FunctNoParams() As Object

    ''' <summary>
    ''' Ticks before completion do nothing; on the first tick after it, the handler is detached and
    ''' the timer disposed so the follow-up runs just once.
    ''' </summary>
    Private Sub RunAfter(sender As Object, e As EventArgs)
        If Not taskFinished Then Return
        Dim thisTimer = CType(sender, Timer)
        RemoveHandler thisTimer.Tick, AddressOf RunAfter
        thisTimer.Dispose()
        ' A failure of the task is raised here, on the timer's thread, instead of on the worker.
        If failure IsNot Nothing Then Throw New Reflection.TargetInvocationException(failure)
        ' The follow-up is optional; with none, the result is dropped.
        If followUp Is Nothing Then Return
        followUp(result)
    End Sub

End Class
