/*
 * A list of IProcessTable whose IList-style members are spelled out as methods, with indexed Get
 * and Set in place of an indexer, plus a CreateInstance factory.
 */
namespace BICoreModels.Interfaces
{
    public interface IProcessTableList4Vb6
    {
        int IndexOf(IProcessTable item);

        void Insert(int index, IProcessTable item);

        void RemoveAt(int index);

        IProcessTable Get(int index);

        void Set(int index, IProcessTable item);

        void Add(IProcessTable item);

        void Clear();

        bool Contains(IProcessTable item);

        void CopyTo(IProcessTable[] array, int arrayIndex);

        int Count { get; }

        bool Remove(IProcessTable item);

        IProcessTable CreateInstance();
    }
}
