/*
 * Holds a block's pins in a table keyed by name and decides when the block runs. Property setters
 * call PropertySet or SetPropertyValid, which mark a pin valid or pending and call Pretrigger.
 * Pretrigger calls Trigger once every input pin is valid and a value has arrived, and ControlIn
 * too when it is connected. Trigger raises PreRunBlock, calls the owner's RunBlock, raises
 * PostRunBlock and then calls the owner's UpdateBlockOutputs step. m_recursionCount makes a nested
 * trigger do nothing, and errors go through ReportError.
 */
namespace TalroRix
{
	using System;
	using System.Collections;
	using System.ComponentModel;
	using System.Windows.Forms;

	/// <summary>
	/// What a block's own class runs for its core: the virtual steps of a run.
	/// </summary>
	internal interface IBlockOwner
	{
		void RunBlock();
		void GenerateDataEvents();
		/// <summary>
		/// InvokeActionList calls this before it clears every ActionIn pin's pending flag, so the
		/// owner can still see which actions were asked for.
		/// </summary>
		void InvokePendingActions();
		void UpdateBlockOutputs();
	}

	/// <summary>
	/// The pin, trigger and event logic that Component and UserControl share; each of them holds one
	/// core and hands its steps to it, so both behave exactly as ADSITreeViewX does.
	/// </summary>
	internal sealed class BlockCore
	{
		private readonly object m_owner;
		private readonly IBlockOwner m_steps;
		internal bool m_bAllowThrowExceptions;
		internal string m_strHelpFile;
		/// <summary>
		/// Set while ValidateGroup handlers run; SetPropertyValid ignores every call made while it
		/// is set.
		/// </summary>
		private bool m_bBusyValidating;

		private Hashtable m_pinList;
		internal object m_controlIn;
		internal bool m_bCancelBlock;
		/// <summary>
		/// Depth of Trigger calls in progress. Only the outermost call, at depth 1, runs the block,
		/// and the invalidate methods clear outputs only at depth 0 or 1.
		/// </summary>
		private long m_recursionCount;
		internal string m_strNamespace;
		internal string m_strFormName;
		internal string m_strControlName;
		internal bool m_diagramInitiated;
		internal bool m_bIsWired;
		/// <summary>
		/// When true, a run also waits for a value on ControlIn; when false, a data value alone is
		/// enough.
		/// </summary>
		internal bool m_bControlInConnected;
		internal object m_tagData;
		private bool m_bControlInReceived;
		/// <summary>
		/// Set when a value arrives and cleared after each outermost run. Without it, Pretrigger
		/// only revalidates outputs and does not run.
		/// </summary>
		private bool m_bDataReceived;

		internal EventHandler PreRunBlock;
		internal EventHandler PostRunBlock;
		internal EventHandler ControlOut;
		internal EventHandler StatusReady;
		internal ValidateGroupEventHandler ValidateGroup;
		internal ErrorOccurredEventHandler ErrorOccurred;

		/// <summary>
		/// Every pin is stored in a map keyed by name; ControlIn and ControlOut are added here so
		/// every block has them.
		/// </summary>
		internal BlockCore(ITalroRix owner, IBlockOwner steps)
		{
			m_owner = owner;
			m_steps = steps;
			m_controlIn = true;
			m_strFormName = "";
			m_strControlName = "";

			Wire.AddTalroRixControl(owner);

			m_pinList = new Hashtable();

			// Every block gets these two pins, and both start valid.
			AddPin(PinNames.ControlIn, PinType.ControlIn, PinGroup.None);
			AddPin(PinNames.ControlOut, PinType.ControlOut, PinGroup.ControlOut);
		}

		internal void ShowHelp(string helpUrl)
		{
			try
			{
				// Help is shown only when the block has set a topic URL; with none this does nothing.
				if (helpUrl != null)
				{
					if (m_strHelpFile == null)
					{
						// The path is read once and cached in m_strHelpFile. If the first key is
						// missing, the failed call throws and the second key is tried. A failure
						// there falls to the outer catch and leaves the path null, so the lookup
						// is tried again next time.
						Microsoft.Win32.RegistryKey sweRegKey = Microsoft.Win32.Registry.LocalMachine;
						Microsoft.Win32.RegistryKey install;
						try
						{
							install = sweRegKey.OpenSubKey(
								@"SoftWARE\TalroRix Technology\TalroRix for Visual Studio.Net");
							m_strHelpFile = install.GetValue("Path").ToString() + "TalroRix.chm";
							install.Close();
						}
						catch
						{
							Microsoft.Win32.RegistryKey component =
								sweRegKey.OpenSubKey(@"SoftWARE\TalroRix Technology\TalroRix Component Suite");
							m_strHelpFile = component.GetValue("Path").ToString() + "Components.chm";
							component.Close();
						}
					}
					Form frm = new Form();
					Help.ShowHelp(frm, m_strHelpFile, helpUrl);
				}
			}
			catch (System.Exception)
			{
			}
		}

		/// <summary>
		/// Runs the block at once and skips the pin checks of Pretrigger; a call made during a run
		/// does nothing.
		/// </summary>
		internal void Operate()
		{
			Diagram.ShowTrialVersionInfoOnce();

			Trigger();
		}

		/// <summary>
		/// Raises ValidateGroup for group All, then marks each DataOut and ControlOut pin invalid;
		/// input pins keep their state.
		/// </summary>
		internal void InvalidateAllOutputPins()
		{
			RaiseValidateGroup(PinGroup.All, false);
			foreach (TalroRixPin pin in m_pinList.Values)
				if (pin.Type == PinType.DataOut || pin.Type == PinType.ControlOut)
					pin.Valid = false;
		}

		internal void ValidateAllOutputPins()
		{
			RaiseValidateGroup(PinGroup.All, true);
			foreach (TalroRixPin pin in m_pinList.Values)
				if (pin.Type == PinType.DataOut || pin.Type == PinType.ControlOut)
					pin.Valid = true;
		}

		/// <summary>
		/// A duplicate name makes Hashtable.Add throw. The exception is caught, the first pin stays
		/// and null is returned.
		/// </summary>
		internal TalroRixPin AddPin(string name, PinType type, int groupNumber)
		{
			TalroRixPin newPin = new TalroRixPin(name, type, true, groupNumber);
			try
			{
				m_pinList.Add(name, newPin);
				return newPin;
			}
			catch (System.ArgumentException)
			{
			}
			return null;
		}

		private void DataReceivedOnDI(TalroRixPin diPin)
		{
			diPin.Valid = true;
			m_bDataReceived = true;
			Pretrigger();
		}

		private void InvalidateDI(TalroRixPin diPin)
		{
			diPin.Valid = false;
			// With ControlIn connected, a data input going invalid leaves the outputs as they
			// were.
			if (m_recursionCount <= 1 && m_bControlInConnected == false)
				InvalidateAllOutputPins();
		}

		private void DataReceivedOnCI(TalroRixPin ciPin)
		{
			ciPin.Valid = true;
			m_bDataReceived = true;
			m_bControlInReceived = true;
			Pretrigger();
		}

		private void InvalidateCI(TalroRixPin ciPin)
		{
			ciPin.Valid = false;
			if (m_recursionCount <= 1)
				InvalidateAllOutputPins();
		}

		private void Validate(TalroRixPin pin)
		{
			pin.Valid = true;
			Pretrigger();
		}

		/// <summary>
		/// Every input kind counts, ClassIn and RedirectIn included; a table with no input pins
		/// passes.
		/// </summary>
		private bool AllInputPinsAreValid()
		{
			foreach (TalroRixPin pin in m_pinList.Values)
				if (pin.IsInputPin() && !pin.Valid)
					return false;
			return true;
		}

		/// <summary>
		/// On a wired block the pin is marked valid or pending and Pretrigger decides about a run.
		/// On an unwired block only an ActionIn pin does anything, and its action runs at once.
		/// </summary>
		internal void PropertySet(string propName)
		{
			if (!Diagram.ShouldTerminate())
			{
				TalroRixPin pin = GetPin(propName);
				if (m_bIsWired)
				{
					if (pin != null)
					{
						switch (pin.Type)
						{
							case PinType.ControlIn:
								DataReceivedOnCI(pin);
								break;
							case PinType.DataIn:
								DataReceivedOnDI(pin);
								break;
							case PinType.ClassIn:
								// A ClassIn value does not set m_bDataReceived. It can complete
								// the inputs, but a run still needs a data or control value.
								pin.Valid = true;
								Pretrigger();
								break;
							case PinType.ActionIn:
								pin.ActionPending = true;
								Pretrigger();
								break;
						}
					}
				}
				// The pin is looked up without a null check, so on an unwired block every name
				// passed here must be a registered pin.
				else if (pin.Type == PinType.ActionIn)
				{
					pin.ActionPending = true;
					InvokeActionList();
					pin.ActionPending = false;
				}
			}
		}

		internal void SetPropertyValid(string propName, bool valid)
		{
			if (!m_bBusyValidating)
			{
				TalroRixPin pin = GetPin(propName);
				if (pin != null)
					switch (pin.Type)
					{
						case PinType.ControlIn:
							if (valid)
								Validate(pin);
							else
								InvalidateCI(pin);
							break;
						case PinType.DataIn:
							if (valid)
								Validate(pin);
							else
								InvalidateDI(pin);
							break;
						case PinType.ClassIn:
							if (valid)
								Validate(pin);
							else
								pin.Valid = false;
							break;
						case PinType.ActionIn:
							// An ActionIn pin's valid state is never changed here: true only tries
							// a run, and false is ignored.
							if (valid)
								Pretrigger();
							break;
					}
			}
		}

		private void Pretrigger()
		{
			if (AllInputPinsAreValid())
			{
				// For example, with ControlIn connected and only a DataIn value received, outputs
				// are just revalidated and the run waits for ControlIn. Actions are invoked either
				// way.
				if (m_bDataReceived && (m_bControlInConnected == false || m_bControlInReceived))
					Trigger();
				else
					ValidateAllOutputPins();
				InvokeActionList();
			}
		}

		internal void InvokeActionList()
		{
			//Raise the trigger for each pin that has an action pending.
			m_steps.InvokePendingActions();

			//Reset the pending flag
			foreach (TalroRixPin pin in m_pinList.Values)
				if (pin.Type == PinType.ActionIn)
					pin.ActionPending = false;
		}

		private void Trigger()
		{
			// A Trigger reached from inside RunBlock or an event handler sees a count of 2 and
			// does nothing. The finally restores the count even when the run throws.
			m_recursionCount++;
			try
			{
				if (m_recursionCount == 1)
				{
					// Cleared so an earlier cancel does not carry over. PreRunBlock or
					// PostRunBlock handlers, or YieldBlock, may set it.
					m_bCancelBlock = false;

					RaiseEvent(PreRunBlock);
					if (!m_bCancelBlock)
					{
						m_steps.RunBlock();
						RaiseEvent(PostRunBlock);
						if (!m_bCancelBlock)
							m_steps.UpdateBlockOutputs();
						else
							ValidateAllOutputPins();
					}
					else
						ValidateAllOutputPins();
					m_bDataReceived = false;
					m_bControlInReceived = false;
				}
			}
			catch (System.Exception e)
			{
				ReportError(e);
			}
			finally
			{
				m_recursionCount--;
			}
		}

		internal void UpdateBlockOutputs()
		{
			// Data events come first, then the Status group and its event. Any DataOut pin still
			// invalid is then validated, and ControlOut is raised last, once every DataOut pin is
			// valid.
			m_steps.GenerateDataEvents();
			RaiseEvent(StatusReady, PinGroup.Status);

			ValidateRemainingOutputs();

			RaiseEvent(ControlOut, PinGroup.ControlOut);
		}

		internal bool GetPropertyValid(string propName)
		{
			TalroRixPin pin = GetPin(propName);
			return (pin != null && pin.Valid);
		}

		internal void YieldBlock()
		{
			// Pumps pending window messages during a long run. If the program has begun closing,
			// the run is marked cancelled, which Trigger checks after PostRunBlock.
			Application.DoEvents();
			if (Diagram.ShouldTerminate())
				m_bCancelBlock = true;
		}

		/// <summary>
		/// The group's pins are marked valid before the handlers run, so handlers that read them
		/// see them valid; group 999 covers ControlOut.
		/// </summary>
		internal void RaiseEvent(EventHandler outputEvent, int groupNumber)
		{
			foreach (TalroRixPin pin in m_pinList.Values)
				if (pin.GroupNumber == groupNumber)
					pin.Valid = true;

			RaiseEvent(outputEvent);
		}

		private void RaiseEvent(EventHandler outputEvent)
		{
			if (outputEvent != null)
				outputEvent(m_owner, new EventArgs());
		}

		internal void ValidateRemainingOutputs()
		{
			// Each group is raised once, however many of its pins were invalid. For example, two
			// invalid DataOut pins in group 1 give a single ValidateGroup(1, true).
			ArrayList groupList = new ArrayList();

			foreach (TalroRixPin pin in m_pinList.Values)
				if (pin.Type == PinType.DataOut && !pin.Valid)
				{
					pin.Valid = true;
					if (!groupList.Contains(pin.GroupNumber))
						groupList.Add(pin.GroupNumber);
				}

			foreach (int group in groupList)
				RaiseValidateGroup(group, true);
		}

		internal TalroRixPin GetPin(string name)
		{
			return (TalroRixPin)m_pinList[name];
		}

		/// <summary>
		/// Handlers hear of the error first, then the form's ErrorCatcher or the trace output. The
		/// error is rethrown only when m_bAllowThrowExceptions is set, so by default it ends in
		/// Trigger's catch.
		/// </summary>
		internal void ReportError(System.Exception e)
		{
			if (ErrorOccurred != null)
				ErrorOccurred(m_owner, new ErrorOccurredEventArgs(e));
			ErrorManager.ThrowError(m_owner, e);
			if (m_bAllowThrowExceptions)
				throw e;
		}

		internal void RaiseValidateGroup(int nGroupNumber, bool bValid)
		{
			if (ValidateGroup != null)
			{
				// The flag blocks SetPropertyValid from re-entering while handlers run; it is cleared
				// even if a handler throws.
				m_bBusyValidating = true;
				try
				{
					ValidateGroup(m_owner, new ValidateGroupEventArgs(nGroupNumber, bValid));
				}
				finally
				{
					m_bBusyValidating = false;
				}
			}
		}

		/// <summary>
		/// An unknown name gives NotAPin, not null.
		/// </summary>
		internal PinType GetPinType(string propName)
		{
			TalroRixPin pin = GetPin(propName);
			return pin != null ? pin.Type : PinType.NotAPin;
		}
	}
}
