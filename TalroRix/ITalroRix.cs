/*
 * Declares what the wiring engine asks of a block: its names and tag, flags for diagram setup,
 * wiring and a connected ControlIn, the validity and pin kind of each property, and calls for help
 * and property pages.
 */
namespace TalroRix
{
	/// <summary>
	/// What the wiring engine asks of every block.
	/// </summary>
	public interface ITalroRix
	{
		string Namespace { get; set; }
		string FormName { get; set; }
		string ControlName { get; set; }
		object Tag { get; set; }
		bool GetDiagramInitiated();
		void SetDiagramInitiated(bool value);
		bool GetIsWired();
		void SetIsWired(bool value);
		bool GetControlInConnected();
		void SetControlInConnected(bool value);
		bool GetPropertyValid(string propName);
		void SetPropertyValid(string propName, bool bValid);
		void ShowHelp();
		void QuickHelp();
		bool ShowPropertyPages();
		PinType GetPinType(string propName);
	}
}
