/*
 * Derives a build timestamp from a given version or the executing assembly's version.
 */
using System;

namespace Lorbero.Configuration.Interfaces
{
    public interface IAssemblyInfoParser
    {
        DateTime GetAssemblyBuildDateByVersion(Version version);

        DateTime GetExecutingAssemblyBuildDate();
    }
}
