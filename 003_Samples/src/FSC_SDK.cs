/*
 * Declares stdcall P/Invoke bindings to the native FSC.dll and the value structs they exchange.
 * Most functions take an int connection handle named hConnect and return an int status, and
 * GetLastErrorCode can be queried with the same handle. The settings structs pass by ref, so the
 * marshaller copies them into native memory for the call and back afterwards.
 */
using System;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace Samples
{
    internal class FSC_SDK
    {
        /// <summary>
        /// Shared by every DllImport, so renaming the library here changes all bindings. The DLL is
        /// only loaded at the first call.
        /// </summary>
        private const string SDK_NAME = "FSC.dll";

        /// <summary>
        /// The A entry point takes its string without a CharSet, so the marshaller sends ANSI text;
        /// the W entry point sets CharSet.Unicode and gets wide text.
        /// </summary>
        [DllImport(SDK_NAME, EntryPoint = "SearchCOMA", CallingConvention = CallingConvention.StdCall)]
        public static extern int SearchCOMA(string str);

        /// <summary>
        /// CharSet.Unicode also makes the marshaller look for this exact entry point name without
        /// adding an A or W suffix.
        /// </summary>
        [DllImport(SDK_NAME, EntryPoint = "SearchCOMW", CallingConvention = CallingConvention.StdCall, CharSet = CharSet.Unicode)]
        public static extern int SearchCOMW(string str);

        [DllImport(SDK_NAME, EntryPoint = "Disconnect", CallingConvention = CallingConvention.StdCall)]
        public static extern int Disconnect(int hConnect);

        /// <summary>
        /// A bool return is marshalled as a 4-byte Win32 BOOL by default, so any nonzero value
        /// reads as true.
        /// </summary>
        [DllImport(SDK_NAME, EntryPoint = "IfConnected", CallingConvention = CallingConvention.StdCall)]
        public static extern bool IfConnected(int hConnect);

        [DllImport(SDK_NAME, EntryPoint = "GetLastErrorCode", CallingConvention = CallingConvention.StdCall)]
        public static extern int GetLastErrorCode(int hConnect);

        /// <summary>
        /// Unlike the other calls, its first argument is i rather than hConnect. The marshaller
        /// fills di's fixed 64-byte arrays on return.
        /// </summary>
        [DllImport(SDK_NAME, EntryPoint = "GetDeviceInfo", CallingConvention = CallingConvention.StdCall)]
        public static extern int GetDeviceInfo(int i, ref devInfo di, UInt32 option);

        [DllImport(SDK_NAME, EntryPoint = "Paging", CallingConvention = CallingConvention.StdCall)]
        public static extern int Paging(int hConnect);

        [DllImport(SDK_NAME, EntryPoint = "RemoteIndication", CallingConvention = CallingConvention.StdCall)]
        public static extern int RemoteIndication(int hConnect, ref REMOTE_INDICATION setting, UInt32 option);

        [DllImport(SDK_NAME, EntryPoint = "RemoteMessage", CallingConvention = CallingConvention.StdCall)]
        public static extern int RemoteMessage(int hConnect, ref REMOTE_MESSAGE setting);

        [DllImport(SDK_NAME, EntryPoint = "RemoteClear", CallingConvention = CallingConvention.StdCall)]
        public static extern int RemoteClear(int hConnect);

        [DllImport(SDK_NAME, EntryPoint = "RemoteLock", CallingConvention = CallingConvention.StdCall)]
        public static extern int RemoteLock(int hConnect, ref REMOTE_LOCK setting);

        [DllImport(SDK_NAME, EntryPoint = "RemoteUnlock", CallingConvention = CallingConvention.StdCall)]
        public static extern int RemoteUnlock(int hConnect);
    }


    /// <summary>
    /// Without a StructLayout attribute it is laid out sequentially, with four single bytes packed
    /// into 4 bytes.
    /// </summary>
    public struct REMOTE_INDICATION
    {
        public byte BeepingType;
        public byte NumberOfBeep;
        public byte VibrationDuration;
        public byte NumberOfVibration;
    };

    /// <summary>
    /// With sequential layout, CodePage sits at offset 0, the nested indication at 2 to 5,
    /// MessageLength at 6, and Content at 8.
    /// </summary>
    public struct REMOTE_LOCK
    {
        public UInt16 CodePage;
        public REMOTE_INDICATION RemoteIndication;
        public UInt16 MessageLength;
        /// <summary>
        /// The caller owns the memory this points to, and it must stay valid for the whole native
        /// call.
        /// </summary>
        public IntPtr Content;

    };

    public struct REMOTE_MESSAGE
    {
        public UInt16 CodePage;
        public byte MessageType;
        public REMOTE_INDICATION RemoteIndication;
        public byte AutoMessageClear;
        public byte ManualMessageClear;
        public UInt16 MessageLength;
        /// <summary>
        /// With sequential layout, Content falls at offset 16 on 64-bit and at 12 on 32-bit, after
        /// padding behind MessageLength.
        /// </summary>
        public IntPtr Content;
    };
    public struct devInfo
    {
        /// <summary>
        /// Each field is copied inline as exactly 64 bytes, so the struct spans 256 bytes.
        /// </summary>
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 64)]
        public byte[] CUSTOM_ID;
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 64)]
        public byte[] MODULE_NO;
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 64)]
        public byte[] HARDWARE_ID;
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 64)]
        public byte[] SOFTWARE_ID;
    }
};
