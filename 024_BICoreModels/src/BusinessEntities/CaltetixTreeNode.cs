namespace BICoreModels.BusinessEntities
{
    /// <summary>
    /// A node of a CaltetixTree: its value and the node it hangs under (null for a root).
    /// </summary>
    public class CaltetixTreeNode<T>
    {
        public CaltetixTreeNode()
        {
        }

        public CaltetixTreeNode(CaltetixTreeNode<T> parent)
        {
            Parent = parent;
        }

        public T Value { get; set; }
        public CaltetixTreeNode<T> Parent { get; set; }
    }
}
