/*
 * Declares the managed bindings to the functions exported by FSC.dll and the structures they
 * exchange. Apart from SearchCOMA/W and GetDeviceInfo, every function takes an int connection
 * handle as its first argument, and all of them return an int except IfConnected. Settings
 * structures are passed by ref, so the marshaler copies them into native layout before the call
 * and back afterwards. Structures that carry message text hold it through an IntPtr rather than a
 * string.
 */
using System;
using System.Runtime.InteropServices;

namespace Samples
{
    class FSC_SDK
    {
        /// <summary>
        /// Every DllImport below uses this one name, so changing it rebinds all entry points at
        /// once.
        /// </summary>
        const string SDK_NAME = "FSC.dll";
        /// <summary>
        /// The A and W entry points take ANSI and wide strings; the default marshalling of string
        /// is ANSI, so SearchCOMW sets CharSet.Unicode to pass wide characters.
        /// </summary>
        [DllImport(SDK_NAME, EntryPoint = "SearchCOMA")]
        public static extern int SearchCOMA(string str);
        [DllImport(SDK_NAME, EntryPoint = "SearchCOMW", CharSet = CharSet.Unicode)]
        public static extern int SearchCOMW(string str);
        [DllImport(SDK_NAME, EntryPoint = "Disconnect")]
        public static extern int Disconnect(int hConnect);
        [DllImport(SDK_NAME, EntryPoint = "IfConnected")]
        public static extern bool IfConnected(int hConnect);
        [DllImport(SDK_NAME, EntryPoint = "GetLastErrorCode")]
        public static extern int GetLastErrorCode(int hConnect);
        [DllImport(SDK_NAME, EntryPoint = "GetDeviceInfo")]
        public static extern int GetDeviceInfo(int i, ref DEVICE_INFO info, uint option); //指定 ref 以确保编组 C++ DEVICE_INFO

        [DllImport(SDK_NAME, EntryPoint = "Paging")]
        public static extern int Paging(int hConnect);
        [DllImport(SDK_NAME, EntryPoint = "RemoteIndication")]
        public static extern int RemoteIndication(int hConnect, ref REMOTE_INDICATION setting, uint option); //指定 ref 以确保编组 C++ REMOTE_INDICATION
        [DllImport(SDK_NAME, EntryPoint = "RemoteMessage")]
        public static extern int RemoteMessage(int hConnect, ref REMOTE_MESSAGE setting); //指定 ref 以确保编组 C++ REMOTE_MESSAGE
        [DllImport(SDK_NAME, EntryPoint = "RemoteClear")]
        public static extern int RemoteClear(int hConnect);
        [DllImport(SDK_NAME, EntryPoint = "RemoteLock")]
        public static extern int RemoteLock(int hConnect, ref REMOTE_LOCK setting);
        [DllImport(SDK_NAME, EntryPoint = "RemoteUnlock")]
        public static extern int RemoteUnlock(int hConnect);
        [DllImport(SDK_NAME, EntryPoint = "EnterRemoteProgrammingEx")]
        public static extern int EnterRemoteProgrammingEx(int hConnect, ref ENTER_REMOTE_PROGRAMMING setting);
        [DllImport(SDK_NAME, EntryPoint = "ExitRemoteProgrammingEx")]
        public static extern int ExitRemoteProgrammingEx(int hConnect, ref EXIT_REMOTE_PROGRAMMING setting);
        [DllImport(SDK_NAME, EntryPoint = "EnterRemoteProgramming")]
        public static extern int EnterRemoteProgramming(int hConnect);
        [DllImport(SDK_NAME, EntryPoint = "ExitRemoteProgramming")]
        public static extern int ExitRemoteProgramming(int hConnect);
        [DllImport(SDK_NAME, EntryPoint = "BatchDeleteRecord")]
        public static extern int BatchDeleteRecord(int hConnect);
        [DllImport(SDK_NAME, EntryPoint = "BatchTransmitData")]
        public static extern int BatchTransmitData(int hConnect, string Path, BATCH_DATA_TRANS_CALLBACK Callback);
        [DllImport(SDK_NAME, EntryPoint = "BatchQueryRecordCount")]
        public static extern int BatchQueryRecordCount(int hConnect, out int RecordCount); //指定 out 以确保编组 C++ *RecordCount
        [DllImport(SDK_NAME, EntryPoint = "SetWifi")]
        public static extern int SetWifi(int hConnect, ref INTERFACE_WF Setting, uint Option); //指定 ref 以确保编组 C++ INTERFACE_WF
        [DllImport(SDK_NAME, EntryPoint = "GetWifi")]
        public static extern int GetWifi(int hConnect, ref INTERFACE_WF Setting, uint Option); //指定 ref 以确保编组 C++ INTERFACE_WF 
    }
    #region Structure Definition
    /// <summary>
    /// With no StructLayout attribute a C# struct is laid out sequentially, so field order must
    /// match the native struct; here that is four inline 64-byte blocks, 256 bytes in all, and the
    /// caller decodes the bytes itself.
    /// </summary>
    public struct DEVICE_INFO
    {
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 64)]
        public byte[] CUSTOM_ID;
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 64)]
        public byte[] MODULE_NO;
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 64)]
        public byte[] HARDWARE_ID;
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 64)]
        public byte[] SOFTWARE_ID;
    }

    /// <summary>
    /// Four single bytes with no padding; the other structures embed it inline as a 4-byte block.
    /// </summary>
    public struct REMOTE_INDICATION
    {
        public byte BeepingType;
        public byte NumberOfBeep;
        public byte VibrationDuration;
        public byte NumberOfVibration;
    }

    /// <summary>
    /// Sequential layout with default packing places CodePage at offset 0, MessageType at 2,
    /// RemoteIndication at 3 to 6, the two clear flags at 7 and 8 and MessageLength at 9; Content
    /// is then aligned to offset 16 on 64-bit or 12 on 32-bit.
    /// </summary>
    public struct REMOTE_MESSAGE
    {
        public UInt16 CodePage;
        public byte MessageType;
        public REMOTE_INDICATION RemoteIndication;
        public byte AutoMessageClear;
        public byte ManualMessageClear;
        /// <summary>
        /// Being a byte, the length is capped at 255, while the programming structures use a
        /// ushort.
        /// </summary>
        public byte MessageLength;
        /// <summary>
        /// Only the pointer is marshaled, not the text it points to, so the caller must fill an
        /// unmanaged buffer (for example with Marshal.AllocHGlobal), keep it valid through the call
        /// and free it afterwards.
        /// </summary>
        public IntPtr Content;
    }

    public struct REMOTE_LOCK
    {
        public UInt16 CodePage;
        public REMOTE_INDICATION RemoteIndication;
        public byte MessageLength;
        public IntPtr Content;
    }

    public struct ENTER_REMOTE_PROGRAMMING
    {
        public ushort CodePage;
        public REMOTE_INDICATION RemoteIndication;
        public ushort MessageLength;
        public IntPtr Content;
    }

    public struct EXIT_REMOTE_PROGRAMMING
    {
        public ushort CodePage;
        public REMOTE_INDICATION RemoteIndication;
        public byte AutoMessageClear;
        public byte ManualMessageClear;
        public ushort MessageLength;
        public IntPtr Content;
    }
    /// <summary>
    /// Holds the same settings as ENTER_REMOTE_PROGRAMMING in managed form, with the text as a
    /// string instead of a pointer and length.
    /// </summary>
    public struct EnterRemoteProStruct
    {
        public string msgcontent;
        public UInt16 codepage;
        public byte beeptype;
        public byte beepnum;
        public byte vib;
        public byte vibnum;
    }
    public struct ExitRemoteProStruct
    {
        public string msgcontent;
        public UInt16 codepage;
        public byte beeptype;
        public byte beepnum;
        public byte vib;
        public byte vibnum;
        public byte autoclear;
        public byte manualclear;
    }
    /// <summary>
    /// Twelve bytes in all: the 6-byte address followed by six single-byte settings. GetWifi and
    /// SetWifi both pass it by ref.
    /// </summary>
    public struct INTERFACE_WF
    {
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 6)]
        public byte[] WifiMacAddress; //48位， 6位字节
        public byte SleepTimeoutOfConnectState; //00H~FFH,00H表示不進入睡眠模式
        public byte SleepTimeoutOfDisConnectState; //00H~FFH,00H表示不進入睡眠模式
        public byte KeepAliveTimeout;
        public byte ReconnectInterval;
        public byte PowerSavingMode;
        public byte COMPortValidation; //Available when the option of PowerSavingMode is On(1),
    }

    #endregion
    /// <summary>
    /// Declared cdecl for native callers; keep the delegate instance referenced for as long as the
    /// native side may call it, because the garbage collector does not track the function pointer
    /// handed out.
    /// </summary>
    [UnmanagedFunctionPointer(CallingConvention.Cdecl)]
    public delegate void BATCH_DATA_TRANS_CALLBACK(IntPtr buf, int len);
}
