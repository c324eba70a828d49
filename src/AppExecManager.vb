' Detects whether another copy of the application is already running by creating a named event.
' The first creator gets a last error of 0, and later ones get a nonzero error because the name
' already exists. The handle stays open until Dispose, which keeps the name claimed.
Imports System.Runtime.InteropServices

Public Class AppExecManager
    Implements IDisposable

#Region "variables"

    Private disposedValue As Boolean = False
    Private _isFirstInstance As Boolean
    Dim _eventHandle As IntPtr

#End Region


#Region "APIs"
<DllImport("Coredll.dll", EntryPoint:="CreateEvent", SetLastError:=True)> _
        Private Shared Function CreateEvent(ByVal AlwaysZero As IntPtr, _
            ByVal ManualReset As Boolean, ByVal InitialState As Boolean, ByVal Name As String) As IntPtr
End Function

<DllImport("Coredll.dll", EntryPoint:="CloseHandle", SetLastError:=True)> _
        Private Shared Function CloseHandle(ByVal handle As IntPtr) As Integer
End Function
#End Region

    Public Sub New(ByVal appName As String)
        _eventHandle = CreateEvent(IntPtr.Zero, True, False, appName & "Event")
        ' Read straight after CreateEvent, before any other call can overwrite the last error.
        _isFirstInstance = (Marshal.GetLastWin32Error = 0)
    End Sub

    Public ReadOnly Property IsFirstInstance() As Boolean
        Get
            Return _isFirstInstance
        End Get
    End Property

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' The handle is closed once; repeated Dispose calls do nothing.
        If Not Me.disposedValue Then
            If Not (_eventHandle = IntPtr.Zero) Then
                CloseHandle(_eventHandle)
            End If
        End If
        Me.disposedValue = True
    End Sub


    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)

    End Sub

End Class
