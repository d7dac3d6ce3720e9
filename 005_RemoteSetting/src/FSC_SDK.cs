/*
 * Declares static P/Invoke entry points into FSC.dll. Every call except the two search functions
 * takes an int connection handle. The symbology calls pass a settings struct by ref together with
 * an unsigned option word, so native code can read the struct (Set) or write into it (Get).
 */
using System;
using System.Runtime.InteropServices;

namespace RemoteSetting
{
    class FSC_SDK
    {
        /// <summary>
        /// One constant names the library for every import, so changing it retargets all entry
        /// points together.
        /// </summary>
        const string SDK_NAME = "FSC.dll";

        /// <summary>
        /// No CharSet is given for the A entry point, so its string marshals as ANSI by default;
        /// the W entry point takes its string as Unicode.
        /// </summary>
        [DllImport(SDK_NAME, EntryPoint = "SearchCOMA")]
        public static extern int SearchCOMA(string str);

        [DllImport(SDK_NAME, EntryPoint = "SearchCOMW", CharSet = CharSet.Unicode)]
        public static extern int SearchCOMW(string str);

        [DllImport(SDK_NAME, EntryPoint = "Disconnect")]
        public static extern int Disconnect(int hConnect);

        /// <summary>
        /// A bool return marshals by default as a 4-byte Win32 BOOL, so any nonzero native value
        /// arrives as true.
        /// </summary>
        [DllImport(SDK_NAME, EntryPoint = "IfConnected")]
        public static extern bool IfConnected(int hConnect);

        [DllImport(SDK_NAME, EntryPoint = "GetLastErrorCode")]
        public static extern int GetLastErrorCode(int hConnect);

        /// <summary>
        /// Option reaches the native function unchanged; nothing on the managed side checks its
        /// value.
        /// </summary>
        [DllImport(SDK_NAME, EntryPoint = "SetCode39")]
        public static extern int SetCode39(int hConnect, ref SYMBOL_CODE39 Setting, UInt32 Option);

        [DllImport(SDK_NAME, EntryPoint = "GetCode39")]
        public static extern int GetCode39(int hConnect, ref SYMBOL_CODE39 Setting, UInt32 Option);

        [DllImport(SDK_NAME, EntryPoint = "SetEAN")]
        public static extern int SetEAN(int hConnect, ref SYMBOL_EAN Setting, UInt32 Option);

        [DllImport(SDK_NAME, EntryPoint = "GetEAN")]
        public static extern int GetEAN(int hConnect, ref SYMBOL_EAN Setting, UInt32 Option);

        [DllImport(SDK_NAME, EntryPoint = "StoreConfiguration")]
        public static extern int StoreConfiguration(int hConnect);

        [DllImport(SDK_NAME, EntryPoint = "EnterRemoteProgramming")]
        public static extern int EnterRemoteProgramming(int hConnect);

        [DllImport(SDK_NAME, EntryPoint = "ExitRemoteProgramming")]
        public static extern int ExitRemoteProgramming(int hConnect);

        /// <summary>
        /// Unlike the plain Enter and Exit calls, the Ex variants also pass a settings struct by
        /// ref.
        /// </summary>
        [DllImport(SDK_NAME, EntryPoint = "EnterRemoteProgrammingEx")]
        public static extern int EnterRemoteProgrammingEx(int hConnect, ref ENTER_REMOTE_PROGRAMMING setting);

        [DllImport(SDK_NAME, EntryPoint = "ExitRemoteProgrammingEx")]
        public static extern int ExitRemoteProgrammingEx(int hConnect, ref EXIT_REMOTE_PROGRAMMING setting);
    }
}
