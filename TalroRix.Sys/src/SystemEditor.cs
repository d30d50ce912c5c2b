/*
 * Provides design-time editing for the file, execute and date-time components: a component editor
 * that opens each component's property dialog, and a drop-down editor for delimiter strings.
 * EditComponent copies the component's current settings into a dialog and shows it modally. It
 * writes the values back only when the user confirms with OK. DelimiterEditor maps between a list
 * of named choices and the delimiter characters, and closes the drop-down as soon as a choice is
 * made.
 */
using System;
using System.Drawing.Design;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using Microsoft.Win32;
using System.ComponentModel;
using System.ComponentModel.Design;
using TalroRix;

namespace TalroRix.Sys
{
	public class SystemEditor : ComponentEditor
	{
		public SystemEditor()
		{
		}

		/// <summary>
		/// Returns true whenever the component is one of the four handled types, whether the user
		/// accepted or cancelled; false means nothing was edited. Each branch disposes its dialog
		/// after copying values back.
		/// </summary>
		public override bool EditComponent(ITypeDescriptorContext context, object comp)
		{
			if (comp is ReadFile)
			{
				ReadFilePpg ppg = new ReadFilePpg();
				ppg.FileName		= ((ReadFile)comp).FileName;
				ppg.Delimiter		= ((ReadFile)comp).Delimiter;
				ppg.LineCount		= ((ReadFile)comp).LineCount;
				ppg.LinesToRead		= ((ReadFile)comp).LinesToRead;
				ppg.ShowDialog();
				// Cancelling or closing the dialog leaves the component unchanged.
				if (ppg.DialogResult == DialogResult.OK)
				{
					((ReadFile)comp).FileName		= ppg.FileName;
					((ReadFile)comp).Delimiter		= ppg.Delimiter;
					((ReadFile)comp).LineCount		= ppg.LineCount;
					((ReadFile)comp).LinesToRead	= ppg.LinesToRead;
				}
				ppg.Dispose();
				return true;
			}
			if (comp is WriteFile)
			{
				WriteFilePpg ppg = new WriteFilePpg();
				ppg.FileName			= ((WriteFile)comp).FileName;
				ppg.Delimiter			= ((WriteFile)comp).Delimiter;
				// Header may be null, and calling ToString on null throws; the empty catch then
				// leaves the dialog's own default header.
				try
				{
					ppg.Header			= ((WriteFile)comp).Header.ToString();
				}
				catch(Exception)
				{
				}
				ppg.MaxLinesPerFile		= ((WriteFile)comp).MaxLinesPerFile;
				ppg.Precision			= ((WriteFile)comp).Precision;
				ppg.ReplaceExisting		= ((WriteFile)comp).ReplaceExisting;
				ppg.WarnOnOverwrite		= ((WriteFile)comp).WarnOnOverwrite;
				ppg.ShowDialog();
				// Delimiter is assigned before Header, so WriteFile's Header setter builds its
				// cached header text with the newly chosen delimiter.
				if (ppg.DialogResult == DialogResult.OK)
				{
					((WriteFile)comp).FileName				= ppg.FileName;
					((WriteFile)comp).Delimiter				= ppg.Delimiter;
					((WriteFile)comp).Header				= ppg.Header;
					((WriteFile)comp).MaxLinesPerFile		= ppg.MaxLinesPerFile;
					((WriteFile)comp).Precision				= ppg.Precision;
					((WriteFile)comp).ReplaceExisting		= ppg.ReplaceExisting;
					((WriteFile)comp).WarnOnOverwrite		= ppg.WarnOnOverwrite;
				}
				ppg.Dispose();
				return true;
			}
			if (comp is Execute)
			{
				ExecutePpg ppg = new ExecutePpg();
				ppg.Asynchronous		= ((Execute)comp).Asynchronous;
				ppg.CommandLine			= ((Execute)comp).CommandLine;
				ppg.Parameters			= ((Execute)comp).Parameters;
				ppg.WaitTime			= ((Execute)comp).WaitTime;
				ppg.ShowDialog();
				if (ppg.DialogResult == DialogResult.OK)
				{
					((Execute)comp).Asynchronous		= ppg.Asynchronous;
					((Execute)comp).CommandLine			= ppg.CommandLine;
					((Execute)comp).Parameters			= ppg.Parameters;
					((Execute)comp).WaitTime			= ppg.WaitTime;
				}
				ppg.Dispose();
				return true;
			}
			// This is a component type named DateTime with CustomFormat and Format properties, not
			// System.DateTime, which has no such members.
			if (comp is DateTime)
			{
				DateTimePpg ppg = new DateTimePpg();
				ppg.CustomFormat1		= ((DateTime)comp).CustomFormat1;
				ppg.CustomFormat2		= ((DateTime)comp).CustomFormat2;
				ppg.Format1				= ((DateTime)comp).Format1;
				ppg.Format2				= ((DateTime)comp).Format2;
				ppg.ShowDialog();
				if (ppg.DialogResult == DialogResult.OK)
				{
					((DateTime)comp).CustomFormat1		= ppg.CustomFormat1;
					((DateTime)comp).CustomFormat2		= ppg.CustomFormat2;
					((DateTime)comp).Format1			= ppg.Format1;
					((DateTime)comp).Format2			= ppg.Format2;
				}
				ppg.Dispose();
				return true;
			}
			return false;
		}
	}

	public class DelimiterEditor : UITypeEditor
	{
		/// <summary>
		/// Kept as a field so SelectedIndexChanged can close the drop-down that EditValue opened.
		/// </summary>
		private IWindowsFormsEditorService edSvc = null;

		public DelimiterEditor()
		{
		}

		/// <summary>
		/// Returns the incoming value unchanged when there is no provider or editor service, or
		/// when the list closes with nothing selected.
		/// </summary>
		public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
		{
			if (provider != null)
			{
				edSvc = (IWindowsFormsEditorService)provider.GetService(typeof(IWindowsFormsEditorService));
				if (edSvc != null)
				{
					ListBox lb = new ListBox();
					lb.Items.AddRange(new object[] { 
									   "None",
									   "Tab",
									   "Space",
									   "Comma",
									   "Semicolon",
									   "Colon",
									   "Foreslash",
									   "Backslash" });

					lb.Height = lb.PreferredHeight;
					
					lb.SelectedIndexChanged += new System.EventHandler(this.SelectedIndexChanged);


					// Preselects the entry for the current delimiter; for example ";" selects
					// index 4, "Semicolon". A value not in the list leaves nothing selected.
					switch (value.ToString())
					{
						case "": lb.SelectedIndex = 0; break;
						case "\t": lb.SelectedIndex = 1; break;
						case " ": lb.SelectedIndex = 2; break;
						case ",": lb.SelectedIndex = 3; break;
						case ";": lb.SelectedIndex = 4; break;
						case ":": lb.SelectedIndex = 5; break;
						case "/": lb.SelectedIndex = 6; break;
						case "\\": lb.SelectedIndex = 7; break;
					}
					// Blocks until the drop-down closes, which SelectedIndexChanged triggers as
					// soon as a choice is made.
					edSvc.DropDownControl(lb);
					// Maps the chosen index back to its character; index -1 (no selection) keeps
					// the original value.
					switch (lb.SelectedIndex)
					{
						case 0: value = ""; break;
						case 1: value = "\t"; break;
						case 2: value = " "; break;
						case 3: value = ","; break;
						case 4: value = ";"; break;
						case 5: value = ":"; break;
						case 6: value = "/"; break;
						case 7: value = "\\"; break;
					}
				}
			}
			return value;
		}

		private void SelectedIndexChanged(object sender, System.EventArgs e)
		{
			if (edSvc != null)
			{
				edSvc.CloseDropDown();
			}
		}

		public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
		{
			return UITypeEditorEditStyle.DropDown;
		}
	}
}
