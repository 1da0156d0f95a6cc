using System;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// Fehlerobjekt, das an den Client gesendet wird, wenn das Addin nicht dem von Dratalia geforderten Mindestversion entspricht.
    /// Da das Addin ausserhalb des AppPools läuft, wird es erst gar nicht starten, anstatt das Kommando auszuführen.
    /// </summary>
    public record AddinUpgradeRequiredError
    {
        /// <summary>
        /// Die Version, die mindestens gefordert ist.
        /// </summary>
        public required string VersionString { get; init; }

        /// <summary>
        /// Die Version, die mindestens gefordert ist.
        /// </summary>
        public required Version Version { get; init; }
    }
}
