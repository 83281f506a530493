' Stand-in for the Windows Runtime pieces the BLE code needs around the Bluetooth API itself:
' Windows.Foundation (IAsyncOperation, IAsyncAction, TypedEventHandler), the awaiting and AsTask
' extensions of System.WindowsRuntimeSystemExtensions, and the empty-but-imported Windows.System.
' The real ones come from the Windows SDK projection, which does not exist under Mono. Operations
' here wrap a System.Threading.Tasks.Task, so "Await op" and op.AsTask() behave as on Windows.
Option Strict On
Imports System.Runtime.CompilerServices
Imports System.Threading.Tasks

Namespace Global.Windows.Foundation

    Public Enum AsyncStatus
        Started = 0
        Completed = 1
        Canceled = 2
        [Error] = 3
    End Enum

    Public Delegate Sub TypedEventHandler(Of TSender, TResult)(sender As TSender, args As TResult)
    Public Delegate Sub AsyncOperationCompletedHandler(Of TResult)(asyncInfo As IAsyncOperation(Of TResult), asyncStatus As AsyncStatus)
    Public Delegate Sub AsyncActionCompletedHandler(asyncInfo As IAsyncAction, asyncStatus As AsyncStatus)

    Public Interface IAsyncInfo
        ReadOnly Property Id As UInteger
        ReadOnly Property Status As AsyncStatus
        ReadOnly Property ErrorCode As Exception
        Sub Cancel()
        Sub Close()
    End Interface

    Public Interface IAsyncOperation(Of TResult)
        Inherits IAsyncInfo
        Property Completed As AsyncOperationCompletedHandler(Of TResult)
        Function GetResults() As TResult
    End Interface

    Public Interface IAsyncAction
        Inherits IAsyncInfo
        Property Completed As AsyncActionCompletedHandler
        Sub GetResults()
    End Interface

    ''' <summary>Common part of the Task-backed operations below.</summary>
    Public MustInherit Class TaskAsyncInfo
        Implements IAsyncInfo
        Private Shared lastId As Integer
        Private ReadOnly myId As UInteger = CUInt(Global.System.Threading.Interlocked.Increment(lastId))
        Public MustOverride ReadOnly Property BaseTask As Task

        Public ReadOnly Property Id As UInteger Implements IAsyncInfo.Id
            Get
                Return myId
            End Get
        End Property

        Public ReadOnly Property Status As AsyncStatus Implements IAsyncInfo.Status
            Get
                Select Case BaseTask.Status
                    Case TaskStatus.RanToCompletion : Return AsyncStatus.Completed
                    Case TaskStatus.Canceled : Return AsyncStatus.Canceled
                    Case TaskStatus.Faulted : Return AsyncStatus.Error
                    Case Else : Return AsyncStatus.Started
                End Select
            End Get
        End Property

        Public ReadOnly Property ErrorCode As Exception Implements IAsyncInfo.ErrorCode
            Get
                If BaseTask.Exception Is Nothing Then Return Nothing
                Return BaseTask.Exception.GetBaseException()
            End Get
        End Property

        ''' <summary>
        ''' Does nothing in this stub, so the wrapped task keeps running and Status never turns
        ''' Canceled through this call, whereas a Windows Runtime operation's Cancel requests
        ''' cancellation.
        ''' </summary>
        Public Sub Cancel() Implements IAsyncInfo.Cancel
        End Sub

        Public Sub Close() Implements IAsyncInfo.Close
        End Sub
    End Class

    ''' <summary>An IAsyncOperation that is a Task(Of T) underneath.</summary>
    Public NotInheritable Class TaskAsyncOperation(Of TResult)
        Inherits TaskAsyncInfo
        Implements IAsyncOperation(Of TResult)

        Public ReadOnly Property Task As Task(Of TResult)
        Private completedHandler As AsyncOperationCompletedHandler(Of TResult)

        Public Sub New(task As Task(Of TResult))
            Me.Task = task
        End Sub

        Public Shared Function FromResult(value As TResult) As TaskAsyncOperation(Of TResult)
            Return New TaskAsyncOperation(Of TResult)(Global.System.Threading.Tasks.Task.FromResult(value))
        End Function

        Public Overrides ReadOnly Property BaseTask As Task
            Get
                Return Task
            End Get
        End Property

        Public Property Completed As AsyncOperationCompletedHandler(Of TResult) Implements IAsyncOperation(Of TResult).Completed
            Get
                Return completedHandler
            End Get
            Set(value As AsyncOperationCompletedHandler(Of TResult))
                completedHandler = value
                ' Each assignment here adds one more continuation, and the handler can be
                ' replaced, whereas the Windows Runtime lets Completed be assigned only once and
                ' fails on a second assignment.
                If value IsNot Nothing Then Task.ContinueWith(Sub(t) value(Me, Status))
            End Set
        End Property

        Public Function GetResults() As TResult Implements IAsyncOperation(Of TResult).GetResults
            ' Blocks until the task ends and rethrows its exception, whereas the Windows Runtime
            ' GetResults does not wait and fails when called before the operation has completed.
            Return Task.GetAwaiter().GetResult()
        End Function
    End Class

    ''' <summary>An IAsyncAction that is a Task underneath.</summary>
    Public NotInheritable Class TaskAsyncAction
        Inherits TaskAsyncInfo
        Implements IAsyncAction

        Public ReadOnly Property Task As Task
        Private completedHandler As AsyncActionCompletedHandler

        Public Sub New(task As Task)
            Me.Task = task
        End Sub

        Public Overrides ReadOnly Property BaseTask As Task
            Get
                Return Task
            End Get
        End Property

        Public Property Completed As AsyncActionCompletedHandler Implements IAsyncAction.Completed
            Get
                Return completedHandler
            End Get
            Set(value As AsyncActionCompletedHandler)
                completedHandler = value
                If value IsNot Nothing Then Task.ContinueWith(Sub(t) value(Me, Status))
            End Set
        End Property

        Public Sub GetResults() Implements IAsyncAction.GetResults
            ' Like the operation's GetResults above, this waits for the task instead of failing
            ' while the action is still running.
            Task.GetAwaiter().GetResult()
        End Sub
    End Class

End Namespace

Namespace Global.Windows.System
    ' Imported by frmReaders.Firmware.vb; only needs to exist.
    Public Enum DispatcherQueuePriority
        Low = -10
        Normal = 0
        High = 10
    End Enum
End Namespace

Namespace Global.System
    ''' <summary>
    ''' The extensions that make Windows Runtime operations awaitable (System.Runtime.WindowsRuntime
    ''' on Windows): Await op, op.AsTask().
    ''' </summary>
    Public Module WindowsRuntimeSystemExtensions

        <Extension>
        Public Function AsTask(Of TResult)(source As Global.Windows.Foundation.IAsyncOperation(Of TResult)) As Task(Of TResult)
            Dim op = TryCast(source, Global.Windows.Foundation.TaskAsyncOperation(Of TResult))
            If op IsNot Nothing Then Return op.Task
            ' Any other implementation: wait for it on the thread pool.
            Return Task.Run(Function()
                                While source.Status = Global.Windows.Foundation.AsyncStatus.Started
                                    Threading.Thread.Sleep(1)
                                End While
                                Return source.GetResults()
                            End Function)
        End Function

        <Extension>
        Public Function AsTask(source As Global.Windows.Foundation.IAsyncAction) As Task
            Dim op = TryCast(source, Global.Windows.Foundation.TaskAsyncAction)
            If op IsNot Nothing Then Return op.Task
            Return Task.Run(Sub()
                                While source.Status = Global.Windows.Foundation.AsyncStatus.Started
                                    Threading.Thread.Sleep(1)
                                End While
                                source.GetResults()
                            End Sub)
        End Function

        <Extension>
        Public Function GetAwaiter(Of TResult)(source As Global.Windows.Foundation.IAsyncOperation(Of TResult)) As TaskAwaiter(Of TResult)
            Return source.AsTask().GetAwaiter()
        End Function

        <Extension>
        Public Function GetAwaiter(source As Global.Windows.Foundation.IAsyncAction) As TaskAwaiter
            Return source.AsTask().GetAwaiter()
        End Function

    End Module
End Namespace
