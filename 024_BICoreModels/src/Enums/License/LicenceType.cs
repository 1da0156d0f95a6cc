namespace BICoreModels.Enums.License
{
    /// <summary>
    /// Specifies what kind of license is installed in the current Dratalia Environment
    /// </summary>
    public enum LicenceType
    {
        /// <summary>
        /// Production is value zero, so an uninitialised licence type reads as Production.
        /// </summary>
        Production,
        StandBy,
        Development,
        Demo,
        Sandbox,
        Training,
        Automation
    }
}
