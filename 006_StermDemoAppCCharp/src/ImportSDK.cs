namespace StermDemoApp_CCharp
{
    using System;
    using System.Text;
    using System.Runtime.InteropServices;

    /// <summary>
    /// File name: ImportSDK.cs
    /// Description: external dll tool class
    /// </summary>
    internal class ImportSDK
    {
        /// <summary>
        /// Every device call below binds to this library, which must be loadable by the process
        /// when a call is first made.
        /// </summary>
        private const string Dllname = "FSC.dll";

        /// <summary>
        /// Function name: SearchCOM
        /// Description: query the port number
        /// Input: COM port number string, ending with 0
        /// Return: number of connecting
        /// </summary>
        /// 
        #region Port opreating

        [DllImport(Dllname, EntryPoint = "SearchCOMA")]
        public static extern int SearchCOMA(String str);

        /// <summary>
        /// SearchCOMW is the wide-character export, so its string is marshalled as Unicode.
        /// </summary>
        [DllImport(Dllname, EntryPoint = "SearchCOMW", CharSet = CharSet.Unicode)]
        public static extern int SearchCOMW(String str);
        
        /// <summary>
        /// Function name: Disconnect
        /// Description: disconnect the port 
        /// Input: number of connecting
        /// Return: 1=return successful /0=failed
        /// </summary>
        [DllImport(Dllname, EntryPoint = "Disconnect")]
        public static extern int Disconnect(int hConnect);

        /// <summary>
        /// Function name: IfConnected
        /// Description: check if the port is connecting
        /// Input: number of connecting
        /// Return: 1=connecting yes /0=connected fail
        /// </summary>
        [DllImport(Dllname, EntryPoint = "IfConnected")]
        public static extern bool IfConnected(int hConnect);

        /// <summary>
        /// Function name: GetLastErrorCode
        /// Description: get the last error code
        /// Input: number of connecting
        /// Return: error code
        /// </summary>
        [DllImport(Dllname, EntryPoint = "GetLastErrorCode")]
        public static extern int GetLastErrorCode(int hConnect);

        /// <summary>
        /// Function name: EnableDecodeNotify
        /// Description: enable decode notify
        /// Input: Port number string, ending 0
        /// Return: 1=successful / 0=not successful
        /// </summary>        
        [DllImport(Dllname, EntryPoint = "EnableDecodeNotify")]
        public static extern int EnableDecodeNotify(int hConnect, IntPtr hWnd, uint Option, IntPtr info, int BufferSize, DelegateNotifyCallBack callback);

        #endregion

        #region Command sending

        /// <summary>
        /// Function name: SendSTermData
        /// Description: send data to the port
        /// Input: number of connecting, STerm output data, Data length
        /// Return: 1=successful / 0=not successful
        /// </summary>     
        [DllImport(Dllname, EntryPoint = "SendSTermData")]
        public static extern int SendSTermData(int hConnect, byte[] Data, int DataLen);

        #endregion

        #region INI configure

        /// <summary>
        /// Standard Windows INI writers and readers. The Windows API returns a 32-bit BOOL from
        /// WritePrivateProfileString, read here as int. GetPrivateProfileString copies at most size
        /// chars into retVal, and retVal's capacity must be at least that.
        /// </summary>
        [DllImport("kernel32")]
        public static extern int WritePrivateProfileString(string section, string key, string val, string filePath);

        [DllImport("kernel32")]
        public static extern int GetPrivateProfileString(string section, string key, string def, StringBuilder retVal, int size, string filePath);

        #endregion
    }
}
