/*
 * Contract for a control that refreshes itself through UpdateControl and lists child controls
 * implementing the same contract.
 */
using System.Collections.Generic;

namespace CBMRunClient
{
    public interface IUpdateableControl
    {
        void UpdateControl();
        List<IUpdateableControl> UpdateableChildren { get; set; }
    }
}
