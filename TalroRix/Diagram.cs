namespace TalroRix
{
	using System;
	using System.Collections;
	using System.Reflection;
	using System.Runtime.CompilerServices;
	using System.Windows.Forms;

	/// <summary>
	/// Joins the blocks and wires of a form into a running diagram.
	/// </summary>
	public class Diagram
	{
		private static bool s_bTerminate;
		private static bool s_bTrialInfoShown;
		private static bool s_bExitHooked;
		private static ConditionalWeakTable<object, ErrorCatcher> s_errorCatchers =
			new ConditionalWeakTable<object, ErrorCatcher>();

		/// <summary>
		/// Finds every block and wire the form holds in its fields (a VB WithEvents field stands
		/// under its name with a leading underscore), joins each wire to its source and sink, and
		/// sends the blocks' errors to the form's ErrorCatcher.
		/// </summary>
		public static void Initialize(Form form)
		{
			Hashtable blocks = new Hashtable();
			ArrayList wires = new ArrayList();
			ErrorCatcher catcher = null;

			for (Type type = form.GetType(); type != typeof(Form); type = type.BaseType)
				foreach (FieldInfo field in type.GetFields(BindingFlags.Instance | BindingFlags.Public
					| BindingFlags.NonPublic | BindingFlags.DeclaredOnly))
				{
					object value = field.GetValue(form);
					if (value is Wire)
						wires.Add(value);
					else if (value is ITalroRix)
					{
						blocks[field.Name.TrimStart('_')] = value;
						((ITalroRix)value).SetDiagramInitiated(true);
					}
					if (value is ErrorCatcher)
						catcher = (ErrorCatcher)value;
				}

			foreach (Wire wire in wires)
				wire.Join(blocks, form.Name);

			if (catcher != null)
			{
				ArrayList members = new ArrayList(blocks.Values);
				members.AddRange(wires);
				foreach (object member in members)
				{
					s_errorCatchers.Remove(member);
					s_errorCatchers.Add(member, catcher);
				}
			}

			if (!s_bExitHooked)
			{
				s_bExitHooked = true;
				Application.ApplicationExit += delegate { s_bTerminate = true; };
			}
		}

		/// <summary>
		/// True once the program is closing.
		/// </summary>
		public static bool ShouldTerminate()
		{
			return s_bTerminate;
		}

		/// <summary>
		/// The framework's trial notice, given once a run.
		/// </summary>
		public static void ShowTrialVersionInfoOnce()
		{
			if (!s_bTrialInfoShown)
			{
				s_bTrialInfoShown = true;
				Console.Error.WriteLine("TalroRix trial version: for evaluation only.");
			}
		}

		internal static ErrorCatcher FindErrorCatcher(object block)
		{
			ErrorCatcher catcher;
			return s_errorCatchers.TryGetValue(block, out catcher) ? catcher : null;
		}
	}
}
