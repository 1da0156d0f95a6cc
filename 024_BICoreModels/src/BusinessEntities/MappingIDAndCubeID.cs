/*
 * Links a process ID to a cube ID with an integer version; the three-argument constructor sets all
 * three.
 */
using BICoreModels.Interfaces;
using System;

namespace BICoreModels.BusinessEntities
{
    public class MappingIDAndCubeID
    {
        public string ProcessID { get; set; }
        public string CubeID { get; set; }
        public int Version { get; set; }

        public MappingIDAndCubeID()
        {
        }

        public MappingIDAndCubeID(string processID, string cubeID, int version)
        {
            ProcessID = processID;
            CubeID = cubeID;
            Version = version;
        }
    }
}
