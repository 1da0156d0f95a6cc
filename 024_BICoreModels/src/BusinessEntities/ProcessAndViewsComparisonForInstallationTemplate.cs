/*
 * Groups one process comparison with its view comparisons and related SQL scripts for an
 * installation template; all three start non-null.
 */
using System.Collections.Generic;

namespace BICoreModels.BusinessEntities
{
    public class ProcessAndViewsComparisonForInstallationTemplate
    {
        public List<ComparisonForInstallationTemplate> Views { get; set; } = new List<ComparisonForInstallationTemplate>();
        public ComparisonForInstallationTemplate Process { get; set; } = new ComparisonForInstallationTemplate();
        public List<string> SQLscripts { get; set; } = new List<string>();
        public ProcessAndViewsComparisonForInstallationTemplate() { }
    }
}
