namespace Dratalia.Globals
{
  public static class UrlConstants
  {
    public const string CUSTOMERZONE_BASEURL = "https://onlineactivation.dratalia.com";

    /// <summary>
    /// Host values begin with a dot and have no scheme, so they name a domain suffix, not a full
    /// address.
    /// </summary>
    public const string DRATALIA_COM_HOST = ".dratalia.com";

    public const string DRATALIA_AI_HOST = ".dratalia.ai";

    public const string DRATALIAQA_COM_HOST = ".drataliaqa.com";

    public const string DRATALIA_ONLINE_HELP = "https://onlinehelp.dratalia.com/";

    public const string DRATALIA_ONLINE_HELP_BETA = "https://onlinehelp-beta.dratalia.com/";

    public const string SEI_ONLINE_HELP = "https://onlinehelp.partnerbrand.example/";

    public const string SEI_ONLINE_HELP_BETA = "https://onlinehelp-beta.partnerbrand.example/";
  }
}
