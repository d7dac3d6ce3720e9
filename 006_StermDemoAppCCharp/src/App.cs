/*
 * Declares PageInfo, which carries a page index, image path prefix, parameter strings and codepage
 * into the page builders, and a cdecl callback delegate that receives a native buffer pointer and
 * its length.
 */
using System;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace StermDemoApp_CCharp
{
    //节点
    public struct PageInfo
    {
        public int index;//当前页数下标
        public string imagepath;/*图片*/
        public string[] param;//参数
        public string Codepage;//代码页
    }
    #region 定义S创建屏端回调方法
    //定义S创建屏端回调方法类型
    [UnmanagedFunctionPointer(CallingConvention.Cdecl)]
    public delegate void DelegateNotifyCallBack(IntPtr pbuf, int len);
    #endregion
}
