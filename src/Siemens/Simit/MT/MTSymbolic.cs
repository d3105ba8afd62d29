/*
 * Four shared maps between elements or segments and their names, in both directions, used by
 * MTImage for saving and loading.
 */
using System.Collections.Generic;
using Siemens.Simit.MT.Runtime;

namespace Siemens.Simit.MT
{
    public class MTSymbolic
    {
        public static Dictionary<MTSegment, string> Ss2n;

        public static Dictionary<MTElement, string> Se2n;

        public static Dictionary<string, MTSegment> Sn2s;

        public static Dictionary<string, MTElement> Sn2e;
    }
}
