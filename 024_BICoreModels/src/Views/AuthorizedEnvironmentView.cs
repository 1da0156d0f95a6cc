/*
 * Pairs an environment id with an authorization flag, a name and a separate ID.
 */
namespace BICoreModels.Views;

public class AuthorizedEnvironmentView
{
    public string EnvironmentID { get; set; }
    public bool IsAuthorized { get; set; }
    public string Name { get; set; }
    public string ID { get; set; }

}
