// Stand-in for the host API: an operation's tool path, read and edited item by item (1-based).
namespace Esprit
{
    public interface IToolPath
    {
        int Count { get; }

        ToolPathItem ItemCopy(int Index);

        object ItemCopyArray(int StartIndex, int Count);

        void Insert(int Index, ToolPathItem Item);

        void Replace(int Index, ToolPathItem Item);

        void ReplaceArray(int StartIndex, object Items);

        void Close();
    }
}
