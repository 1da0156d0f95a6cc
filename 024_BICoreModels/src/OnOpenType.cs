/*
 * What happens on open: nothing, a prompt, or a selection page.
 */
namespace BICoreModels
{
    public enum OnOpenType
    {
        None,
        Prompt,
        SelectionPage
    }
}
