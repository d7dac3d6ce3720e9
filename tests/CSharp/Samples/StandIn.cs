using System;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using System.Text;

namespace Tests
{
    /// <summary>
    /// Points FSC_LOG at a fresh file for one test and restores it afterwards.
    /// </summary>
    sealed class StandIn : IDisposable
    {
        readonly string log = Path.GetTempFileName();
        readonly string oldLog = Environment.GetEnvironmentVariable("FSC_LOG");

        public StandIn()
        {
            Environment.SetEnvironmentVariable("FSC_LOG", log);
        }

        /// <summary>The last line the stand-in logged for the call named.</summary>
        public string Line(string call)
        {
            return File.ReadAllLines(log).Last(l => l.StartsWith(call + " "));
        }

        /// <summary>
        /// The message in unmanaged memory, encoded in its code page and zero-terminated as 005
        /// builds its messages; length counts the zero. Freed by the caller after the call.
        /// </summary>
        public static IntPtr Content(string msgcontent, int codepage, out int length)
        {
            byte[] buf = Encoding.GetEncoding(codepage).GetBytes(msgcontent + "\0");
            IntPtr unmanagedPointer = Marshal.AllocHGlobal(buf.Length);
            Marshal.Copy(buf, 0, unmanagedPointer, buf.Length);
            length = buf.Length;
            return unmanagedPointer;
        }

        public void Dispose()
        {
            Environment.SetEnvironmentVariable("FSC_LOG", oldLog);
            File.Delete(log);
        }
    }
}
