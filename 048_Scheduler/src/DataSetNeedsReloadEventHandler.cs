/*
 * Handler signature, sender plus EventArgs, for events signalling that a data set needs reloading.
 */
using System;

namespace Scheduler
{
	public delegate void DataSetNeedsReloadEventHandler(object sender, EventArgs e);
}
