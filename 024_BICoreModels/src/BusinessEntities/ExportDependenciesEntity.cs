/*
 * Models an export dependency tree in which each node has an ID, a type, a description and child
 * dependencies. DeepClone copies a whole tree. IsEqualTo and IsEqualWithoutChildren compare single
 * nodes by trimmed ID and type. The two Flatten methods turn a tree into a depth-first sequence,
 * and both treat a null Children list as empty.
 */
using Newtonsoft.Json;
using Newtonsoft.Json.Converters;
using System;
using System.Collections.Generic;

namespace BICoreModels.BusinessEntities
{
    public class ExportDependenciesEntity
    {
        public ExportDependenciesEntity()
        {
        }
    }

    /// <summary>
    /// General Dependency. Used to be Process Dependency, but I made it general so it can be used in dependencies for dynamic objects like prompts
    /// </summary>
    public class ExportDependencyEntity
    {
        public string ID { get; set; }
        public InstallationObjectType Type { get; set; }
        public string Description { get; set; }
        public string UniqueName { get; set; }
        public List<ExportDependencyEntity> Children { get; set; }

        public ExportDependencyEntity()
        {
        }

        /// <summary>
        /// Starts Children as an empty list, whereas the parameterless constructor leaves it null.
        /// </summary>
        public ExportDependencyEntity(string iD, InstallationObjectType type, string description)
        {
            ID = iD;
            Type = type;
            Description = description;
            Children = new List<ExportDependencyEntity>();
        }

        /// <summary>
        /// Recursively clones every child, so the copy shares no node or list with the original;
        /// the clone always gets a non-null Children list, even when this node's list is null.
        /// </summary>
        public ExportDependencyEntity DeepClone()
        {
            var newClone = new ExportDependencyEntity();
            newClone.Description = this.Description;
            newClone.UniqueName = this.UniqueName;
            newClone.ID = this.ID;
            newClone.Type = this.Type;
            newClone.Children = new List<ExportDependencyEntity>();
            if (this.Children != null)
            {
                foreach (var child in this.Children)
                {
                    var newChild = child.DeepClone();
                    newClone.Children.Add(newChild);
                }
            }
            return newClone;
        }

        /// <summary>
        /// Equal without recursion (doesnt take children into account)
        /// </summary>
        /// <param name="otherEntity"></param>
        /// <returns></returns>
        public bool IsEqualTo(ExportDependencyEntity otherEntity)
        {
            // The same instance is equal without reading any IDs.
            if (this == otherEntity)
                return true;

            if (otherEntity == null)
                return false;

            // Leading and trailing spaces are ignored, so "P1 " equals "P1" when the types match,
            // but case still matters.
            return this.ID.Trim() == otherEntity.ID.Trim() && this.Type == otherEntity.Type;
        }

        /// <summary>
        /// Runs the same test as the last step of IsEqualTo without the reference and null
        /// shortcuts, so otherEntity must not be null.
        /// </summary>
        public bool IsEqualWithoutChildren(ExportDependencyEntity otherEntity)
        {
            return this.ID.Trim() == otherEntity.ID.Trim() && this.Type == otherEntity.Type;
        }

        /// <summary>
        /// Works on oEntity rather than on the instance, returning oEntity first and then each
        /// child's subtree in order; for A with children B (child C) and D, it returns A, B, C, D.
        /// </summary>
        public List<ExportDependencyEntity> FlattenRecurssive(ExportDependencyEntity oEntity)
        {
            List<ExportDependencyEntity> allElements = new List<ExportDependencyEntity>();
            allElements.Add(oEntity);

            if (oEntity.Children != null)
            {
                foreach (var oExportDependency in oEntity.Children)
                    allElements.AddRange(oExportDependency.FlattenRecurssive(oExportDependency));
            }
            return allElements;

        }

        /// <summary>
        /// Lazily yields this node's descendants, not the node itself, in pre-order. After each
        /// yield, the entity's children are inserted in order before the next pending node. For
        /// children B (child C) and D: yield B, insert C before D, yield C, then yield D.
        /// </summary>
        public IEnumerable<ExportDependencyEntity> FlattenNonRecurssive()
        {
            var queue = new LinkedList<ExportDependencyEntity>(Children ?? new List<ExportDependencyEntity>());
            while (queue.Count > 0)
            {
                var entity = queue.First.Value;
                yield return entity;
                queue.RemoveFirst();
                var node = queue.First;
                foreach (var child in entity.Children ?? new List<ExportDependencyEntity>())
                {
                    if (node != null)
                        queue.AddBefore(node, child);
                    else
                        queue.AddLast(child);
                }
            }
        }
    }
}
