' Declares the native entry points the demo calls through P/Invoke, plus two kernel32 functions
' for reading and writing INI files. Except for SearchCOMA, every library function takes the
' integer connection handle as its first argument. EnableDecodeNotify registers a Cdecl callback
' that the library invokes with a buffer pointer and length. The managed delegate passed to it
' must stay referenced for as long as the library may call it, or the garbage collector can
' reclaim it.
Option Strict Off
Option Explicit On

Imports System
Imports System.Runtime.InteropServices
Imports System.Text

Module ImportSDK

    ''' <summary>
    ''' All library attributes use this name, so the library can be renamed in one place.
    ''' </summary>
    Public Const DllName As String = "FSC.dll"

    <DllImport(DllName, EntryPoint:="SearchCOMA")> _
    Function SearchCOMA(ByVal var As String) As Integer
    End Function

    <DllImport(DllName, EntryPoint:="Disconnect")> _
    Function Disconnect(ByVal hConnect As Integer) As Integer
    End Function

    <DllImport(DllName, EntryPoint:="IfConnected")> _
    Function IfConnected(ByVal hConnect As Integer) As Integer
    End Function

    ''' <summary>
    ''' The native side receives only a pointer to the array, so DataLen carries how many bytes to
    ''' send.
    ''' </summary>
    <DllImport(DllName, EntryPoint:="SendSTermData")> _
    Function SendSTermData(ByVal hConnect As Integer, ByVal Data() As Byte, ByVal DataLen As Integer) As Integer
    End Function

    <DllImport(DllName, EntryPoint:="GetLastErrorCode")> _
    Function GetLastErrorCode(ByVal hConnect As Integer) As Integer
    End Function

    '-----Notification 받으려면 CallBack 구현 후 Subscribe
    <UnmanagedFunctionPointer(CallingConvention.Cdecl)> _
    Public Delegate Sub DelegateNotifyCallBack(ByVal pbuf As IntPtr, ByVal len As Integer)

    <DllImport(DllName, EntryPoint:="EnableDecodeNotify")> _
    Function EnableDecodeNotify(ByVal hConnect As Integer, ByVal hWnd As IntPtr, ByVal OP As UInt32, ByVal info As IntPtr, ByVal BufferSize As Integer, ByVal callback As DelegateNotifyCallBack) As Integer
    End Function

    'INI 파일을 이용하려면 아래 2 함수 참조
    <DllImport("kernel32")> _
    Function WritePrivateProfileString(ByVal section As String, ByVal key As String, ByVal val As String, ByVal filePath As String) As Integer

    End Function

    ''' <summary>
    ''' The API writes at most size characters into retVal, so the StringBuilder should be created
    ''' with at least that capacity.
    ''' </summary>
    <DllImport("kernel32")> _
    Function GetPrivateProfileString(ByVal section As String, ByVal key As String, ByVal def As String, ByVal retVal As StringBuilder, ByVal size As Int32, ByVal filePath As String) As Int32

    End Function


End Module
