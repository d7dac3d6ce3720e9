/*
 * Value struct grouping four string settings: NetProt, two CSV names and ImagePath.
 */
namespace StermDemoApp_CCharp
{
    public struct Tag_IniData
    {
        public string NetProt;//网络端口
        public string CSVName01; // csv路径
        public string CSVName02; // 130CSV
        public string ImagePath; // 图片路径
    };
}
