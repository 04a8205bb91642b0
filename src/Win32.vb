' Declares Windows CE platform calls from coredll.dll. They cover registering an application to
' run on a notification event, working with events (create, wait on, signal, close) and changing
' window styles, transparency and messages. SetEvent is the only helper written in managed code;
' each other member maps straight to a native export.
Imports System.Runtime.InteropServices

Public Module Win32
    <System.Runtime.InteropServices.DllImport("CoreDLL.dll")> _
    Public Function CeRunAppAtEvent(ByVal application As String, ByVal eventId As NotificationEvent) As Int32
    End Function
    ''' <summary>
    ''' The handle this returns must later be released with CloseHandle.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("CoreDLL.dll")> _
    Public Function CreateEvent( _
    ByVal alwaysZero As Int32, _
    ByVal manualReset As Int32, _
    ByVal initialState As Int32, _
    ByVal eventName As String) As IntPtr
    End Function

    <System.Runtime.InteropServices.DllImport("CoreDLL.dll")> _
    Public Function WaitForSingleObject( _
    ByVal handle As IntPtr, _
    ByVal waitTimeInMilliseconds As Int32) As Int32
    End Function

    <System.Runtime.InteropServices.DllImport("CoreDLL.dll")> _
    Public Function EventModify( _
    ByVal handle As IntPtr, _
    ByVal eventAction As Int32) As Int32
    End Function

    <System.Runtime.InteropServices.DllImport("CoreDLL.dll")> _
    Public Function CloseHandle( _
    ByVal handle As IntPtr) As Int32
    End Function

    ''' <summary>
    ''' Windows CE signals events through EventModify, so this wrapper passes action 3, the
    ''' EVENT_SET code, and returns EventModify's result.
    ''' </summary>
    Public Function SetEvent(ByVal handle As IntPtr) As Integer
        Return EventModify(handle, 3)
    End Function

    Declare Function GetWindowLong Lib "coredll.dll" ( _
    ByVal hWnd As IntPtr, _
    ByVal nIndex As Integer) As Integer

    Declare Function SetWindowLong Lib "coredll.dll" ( _
    ByVal hWnd As IntPtr, _
    ByVal nIndex As Integer, _
    ByVal dwNewLong As Integer) As Integer

    ''' <summary>
    ''' Alpha runs from 0 (fully transparent) to 255 (opaque). The window needs the layered extended
    ''' style, set through SetWindowLong, before this call has any visible effect.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("coredll.dll")> _
    Public Function SetLayeredWindowAttributes( _
    ByVal hwnd As IntPtr, _
    ByVal crKey As Integer, _
    ByVal bAlpha As Byte, _
    ByVal dwFlags As UInteger) As Boolean
    End Function

    Public Declare Auto Function SendMessage Lib "coredll.dll" (ByVal hWnd As IntPtr, ByVal Msg As UInteger, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr

End Module
