/*
 * A list of ILicenseOption whose IList-style members are spelled out as methods, with index-based
 * Get and Set in place of an indexer.
 */
namespace BICoreModels.Interfaces
{
    public interface ILicenseOptionList4Vb6
    {
        public int IndexOf(ILicenseOption item);

        public void Insert(int index, ILicenseOption item);

        public void RemoveAt(int index);

        public ILicenseOptionList4Vb6 Get(int index);

        public void Set(int index, ILicenseOption item);

        public void Add(ILicenseOption item);

        public void Clear();

        public bool Contains(ILicenseOption item);

        public void CopyTo(ILicenseOption[] array, int arrayIndex);

        public int Count { get; }

        public bool Remove(ILicenseOption item);

        /// <summary>
        /// Factory for a new ILicenseOption instance.
        /// </summary>
        public ILicenseOption CreateInstance();
    }
}
