/*
 * Keeps one lazily created wrapper around the toolbox-properties control, whose title text comes
 * from the string resources.
 */
using System;

namespace ToolboxProperties.ToolboxInterface
{
	/// <summary>
	/// Class that wraps any form, user control or mabye dlls.
	/// </summary>
	public class ToolboxProp:ToolboxControls.Base
	{
		static ToolboxProp _instance;

		private ToolboxProp(Boolean projectOpenStatus)
		{
            UserControlForm = new CtrlToolboxProp(projectOpenStatus);
            UserControlForm.Text = Global.StringUtilities.GetStringResource("TP_ToolboxProperties");
		}

		/// <summary>
		/// The open-status flag is used only on the first call after start-up or after
		/// ResetInstance. Later calls return the existing instance and ignore the argument.
		/// </summary>
		public static ToolboxProp GetInstance(Boolean projOpenStatus)
		{
			if (_instance == null)
			{
                _instance = new ToolboxProp(projOpenStatus);
			}

			return _instance;
		}

        /// <summary>
        /// Clears the cached instance so the next GetInstance builds a new control with a fresh
        /// flag. The old control is not disposed here.
        /// </summary>
        public static void ResetInstance()
        {
            if (_instance != null)
            {
                _instance = null;
            }
        }
	}
}
