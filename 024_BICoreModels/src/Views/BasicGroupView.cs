/*
 * Carries only a group's id and name.
 */
namespace BICoreModels.Views;

public class BasicGroupView
{
    public string Id { get; set; }
    public  string Name { get; set; }
}
