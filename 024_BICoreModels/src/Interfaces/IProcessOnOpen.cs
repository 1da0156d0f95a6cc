/*
 * Open settings of a process: a prompt string and an int action code.
 */
namespace BICoreModels.Interfaces
{
    public interface IProcessOnOpen
    {
        string Prompt { get; set; }

        int Action { get; set; }
    }
}
