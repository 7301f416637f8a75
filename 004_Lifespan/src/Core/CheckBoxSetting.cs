/*
 * Converts stored database values to and from a WinForms three-state CheckState; null and DBNull
 * become Indeterminate, and Indeterminate goes back as null.
 */
using System;
using System.Windows.Forms;

using Lifespan.Common;

namespace Lifespan.Core
{
	public static class CheckBoxSetting
	{
		public static CheckState ToCheckState(object o)
		{
			if (o == DBNull.Value)
				return CheckState.Indeterminate;

			if (o == null)
				return CheckState.Indeterminate;

			// The -1 test runs before the boolean test, so a stored -1 counts as checked.
			if(ConvertAdapter.ToInt16(o)==-1)
				return CheckState.Checked;

			if (ConvertAdapter.ToBoolean(o))
				return CheckState.Checked;

			return CheckState.Unchecked;
		}

		public static object FromCheckState(CheckState cs)
		{
			if (cs == CheckState.Indeterminate)
				return null;

			if (cs == CheckState.Checked)
				return 1;

			return 0;
		}
	}
}
