namespace TalroRix.UI
{
	using System.ComponentModel;

	/// <summary>
	/// Shows Text. Setting Text, in code or by typing (Enter), runs the block, which raises
	/// DataReady with Text; InputText, the wire sink, sets Text.
	/// </summary>
	public class TextBox : TextEntry
	{
		private string m_strInputText = "";

		#region Constructors

		public TextBox()
		{
			AddPin("InputText", PinType.DataIn, PinGroup.None);
			AddPin("Text", PinType.DataOut, 1);
		}

		#endregion

		#region Properties

		/// <summary>
		/// The text a wire brings in; it becomes Text.
		/// </summary>
		public string InputText
		{
			get { return m_strInputText; }
			set
			{
				m_strInputText = value;
				Text = value;
			}
		}

		[Browsable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public override string Text
		{
			get { return m_box.Text; }
			set
			{
				m_box.Text = value;
				RunFrom("InputText");
			}
		}

		#endregion

		protected override void Commit()
		{
			RunFrom("InputText");
		}
	}
}
