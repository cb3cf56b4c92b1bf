/*
 * Declares three short constants, ENGLISH, FRENCH and TOENGLISH, each with a distinct value.
 */
using System.Windows.Forms;
using Microsoft.VisualBasic.CompilerServices;

namespace Update
{
	[StandardModule]
	internal sealed class modInitConstant
	{
		public const short ENGLISH = 1;

		public const short FRENCH = 2;

		public const short TOENGLISH = 4;
	}
}
