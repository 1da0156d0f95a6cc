/*
 * A FROM clause statement that creates its table sources through CreateTable_source.
 */
namespace BICoreModels.Interfaces
{

    public interface IFROM : IStatement
    {
        ITable_source CreateTable_source();
    }
}
