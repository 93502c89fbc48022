/*
 * Handler signature, sender plus EventArgs, for events signalling that a data set needs updating.
 */
using System;

namespace Scheduler
{
	public delegate void DataSetNeedsUpdateEventHandler(object sender,EventArgs e);
}
