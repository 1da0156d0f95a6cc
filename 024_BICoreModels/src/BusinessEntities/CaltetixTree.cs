/*
 * A generic tree. The tree object is itself the root node, and child lists know their owning node.
 * Separately, a node type for a cycle check carries its own children and two progress flags.
 */
using System.Collections.Generic;

namespace BICoreModels.BusinessEntities
{
    /// <summary>
    /// The tree is its root node. The value constructor only sets Value on that root.
    /// </summary>
    public class CaltetixTree<T>: CaltetixTreeNode<T>
    {
        public CaltetixTree()
        {}

        public CaltetixTree(T value)
        {
            Value = value;
        }

    }

    /// <summary>
    /// Child list of a node. Parent is the node that owns the list, not a parent of the list's
    /// entries.
    /// </summary>
    public class CaltetixTreeNodeList<T>: List<CaltetixTreeNode<T>>
    {
        public CaltetixTreeNode<T> Parent { get; set; }

        public CaltetixTreeNodeList(CaltetixTreeNode<T> parent)
        {
            Parent = parent;
        }

        /// <summary>
        /// Appends the node and re-points its Parent to this list's owner, so a node moved here
        /// from another list ends up under the new owner. Returns the same node so calls can be
        /// chained.
        /// </summary>
        public CaltetixTreeNode<T> Add(CaltetixTreeNode<T> node)
        {
            base.Add(node);
            node.Parent = Parent;
            return node;
        }

        public CaltetixTreeNode<T> Add(T value)
        {
            // Builds a node whose parent is this list's owner.
            var treeNode = new CaltetixTreeNode<T>(Parent) { Value = value };
            
            return treeNode;
        }

        public override string ToString()
        {
            return "OnCalculationFieldCount=" + Count.ToString();
        }
    }



    /// <summary>
    /// Node for walking a graph of ids. Children starts empty, Visited and Completed start false,
    /// and Id starts empty.
    /// </summary>
    public class NodeTreeForCircularReference
    {
        public List<NodeTreeForCircularReference> Children { get; set; }
        public bool Visited { get; set; }
        public bool Completed { get; set; }
        public string Id { get; set; }
        public NodeTreeForCircularReference()
        {
            Children = new List<NodeTreeForCircularReference>();
            Visited = false;
            Completed = false;
            Id = string.Empty;
        }
    }
}
