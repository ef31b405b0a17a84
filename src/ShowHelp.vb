' Starts another program through the device's coredll.dll CreateProcess and reports only whether
' it launched, without waiting for it to finish.
Imports System.Runtime.InteropServices

Public Class ShowHelp

    Public Shared Function RunProcess(ByVal ExeName As String, ByVal CmdLine As String) As Boolean

        Dim pi As New ProcessInfo
        Dim lret As Integer
        Dim b() As Byte

        ' Index bound 128 gives a zero-filled buffer of 129 bytes, passed as the
        ' startup-information argument.
        ReDim b(128)

        ' Security attributes, environment and current directory are null, handles are not
        ' inherited and no creation flags are set. Because ProcessInfo is a class, pi is passed by
        ' reference and receives the new handles and IDs.
        lret = CreateProcess(ExeName, CmdLine, IntPtr.Zero, IntPtr.Zero, _
                                     0, 0, IntPtr.Zero, IntPtr.Zero, b, pi)

        ' False when the program could not be started. Its process and thread handles are not
        ' needed here, so they are closed.
        If lret = 0 Then Return False
        CloseHandle(pi.hProcess)
        CloseHandle(pi.hThread)
        Return True

    End Function

    ''' <summary>
    ''' Sequential layout keeps the two handles first, then the process and thread IDs, in declared
    ''' order.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Public Class ProcessInfo
        Public hProcess, hThread As IntPtr
        Public ProcessId, ThreadId As Integer
    End Class

#Region " API's "
    Private Declare Function CreateProcess Lib "coredll.dll" (ByVal imageName As _
           String, ByVal cmdLine As String, ByVal lpProcessAttributes As  _
           IntPtr, ByVal lpThreadAttributes As IntPtr, ByVal boolInheritHandles _
           As Integer, ByVal dwCreationFlags As Integer, ByVal lpEnvironment As  _
           IntPtr, ByVal lpszCurrentDir As IntPtr, ByVal si() As Byte, ByVal pi  _
           As ProcessInfo) As Integer

    Private Declare Function WaitForSingleObject Lib "coredll.dll" (ByVal Handle As IntPtr, _
   ByVal Wait As Integer) As Int32

    Private Declare Function GetLastError Lib "coredll.dll" () As Int32

    Private Declare Function CloseHandle Lib "coredll.dll" (ByVal Handle As IntPtr) As Int32

#End Region

End Class
