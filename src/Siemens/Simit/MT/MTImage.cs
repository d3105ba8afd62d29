/*
 * Holds snapshot records for elements and segments and writes them to, or reads them from, one
 * list of strings per submodel. Objects and names are mapped through the MTSymbolic dictionaries.
 * Save writes all element records before the segment records, and Load reads them back in that
 * order.
 */
using System.Collections.Generic;
using Siemens.Simit.MT.Runtime;

namespace Siemens.Simit.MT
{
    public class MTImage
    {
    public MTElementSnapInfo[] ElInfo;
    public MTSegmentSnapInfo[] SegInfo;

    public MTImage(int e, int s)
    {
        Init(e, s);
	}

    /// <summary>
    /// Replaces both arrays with new ones of length e and s, whose slots start out null.
    /// </summary>
    public void Init(int e, int s)
    {
        ElInfo = new MTElementSnapInfo[e];
        SegInfo = new MTSegmentSnapInfo[s];
	}

    public void Save(int submodel, List<string> data, MTElement[] e, MTSegment[] s)
	{
    // start with 1 as 0 is the fake one standing in for NULL
    for (int i = 1; i < ElInfo.Length; i++)
	{
        ElInfo[i].Save(submodel, data, e, s, MTSymbolic.Sn2e, MTSymbolic.Sn2s, MTSymbolic.Se2n, MTSymbolic.Ss2n);
	}

    // Unlike the element loop, segments are saved from index 0.
    for (int i = 0; i < SegInfo.Length; i++)
	{
        SegInfo[i].Save(submodel, data, e, s, MTSymbolic.Sn2e, MTSymbolic.Sn2s, MTSymbolic.Se2n, MTSymbolic.Ss2n);
	}
	}

    public void Load(int submodel, List<string> data, MTElement[] e, MTSegment[] s)
	{
		// clear dirty bits first
		int i = 0;
		foreach (MTElementSnapInfo f in ElInfo)
		{
			if(f!=null)
			{
				f.isSet = false;
			}
		}
		// The loop repeats while Load returns true. Each call advances the shared cursor i and
		// does all the work in the condition.
		do {} while (MTElementSnapInfo.Load(submodel, data, ref i, ElInfo, e, s, MTSymbolic.Sn2e, MTSymbolic.Sn2s, MTSymbolic.Se2n, MTSymbolic.Ss2n));

		// clear dirty bits first
		foreach (MTSegmentSnapInfo f in SegInfo)
		{
			if(f!=null)
			{
				f.isSet = false;
			}
		}
		// i continues from where the element pass stopped, so data must hold every element record
		// before any segment record, as Save writes them.
		do {} while (MTSegmentSnapInfo.Load(submodel, data, ref i, SegInfo, e, s, MTSymbolic.Sn2e, MTSymbolic.Sn2s, MTSymbolic.Se2n, MTSymbolic.Ss2n));
	}
    }
}
