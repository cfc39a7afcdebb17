' Declares the C runtime _controlfp floating-point control function and keeps one shared instance
' of the class, created on demand and dropped by Dispose.
Option Strict On
Option Explicit On
Imports System.Runtime.InteropServices

<System.Security.SuppressUnmanagedCodeSecurity()> _
Friend Class SafeNativeMethods
    Private Shared internalInstance As SafeNativeMethods
    <DllImportAttribute("msvcr71.dll", EntryPoint:="_controlfp", CallingConvention:=CallingConvention.Cdecl)> _
    Friend Shared Function _controlfp(ByVal n As Integer, ByVal mask As Integer) As Integer
    End Function
    Protected Sub New()
    End Sub
    ''' <summary>
    ''' Returns the same instance until Dispose(True) clears it; the next call then creates a new
    ''' one.
    ''' </summary>
    Friend Shared Function Instance() As SafeNativeMethods
        If internalInstance Is Nothing Then
            internalInstance = New SafeNativeMethods
        End If
        Return internalInstance
    End Function
    Friend Overloads Shared Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            internalInstance = Nothing
        End If
    End Sub
End Class
