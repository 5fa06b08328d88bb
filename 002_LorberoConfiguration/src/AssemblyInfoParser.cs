/*
 * Turns an assembly version into a build timestamp. Build counts days from the fixed base date,
 * and Revision counts two-second steps after that day's midnight.
 */
using System;
using System.Reflection;
using Lorbero.Configuration.Interfaces;

namespace Lorbero.Configuration
{
    public class AssemblyInfoParser : IAssemblyInfoParser
    {
        private DateTime getBuildDateByVersion(Version version)
        {
            var result = new DateTime(2000, 1, 1);
            result = result.AddDays(version.Build);
            // For example, Build 100 and Revision 3600 give the base date plus 100 days and 7200
            // seconds, which is 02:00 on that day.
            return result.AddSeconds(version.Revision*2);
        }

        public DateTime GetExecutingAssemblyBuildDate()
        {
            var version = Assembly.GetExecutingAssembly().GetName().Version;
            return getBuildDateByVersion(version);
        }

        public DateTime GetAssemblyBuildDateByVersion(Version version)
        {
            return getBuildDateByVersion(version);
        }
    }
}
