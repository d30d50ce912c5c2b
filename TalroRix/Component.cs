/*
 * Gives non-visual blocks their pins, run steps, events and error reporting by forwarding almost
 * every member to a private BlockCore, which holds the shared state. A derived block overrides
 * RunBlock, GenerateDataEvents, InvokePendingActions and UpdateBlockOutputs, and the core reaches
 * these protected steps through the explicit IBlockOwner members. The wiring engine uses the
 * explicit ITalroRix members, which read and write the same core fields as the public properties.
 * An input is reported to the core by calling PropertySet with the pin's name, as ControlIn does,
 * and Operate starts a run.
 */
namespace TalroRix
{
	using System;
	using System.ComponentModel;

	/// <summary>
	/// The base of every non-visual block: pins, PropertySet, the run and its events, error
	/// reporting. The logic lives in BlockCore, which UserControl shares.
	/// </summary>
	[DefaultEventAttribute("PostRunBlock")]
	public abstract class Component : System.ComponentModel.Component, ITalroRix, IBlockOwner
	{
		protected string m_strHelpUrl;
		protected string m_status;
		protected ExceptionNotification m_exceptionNotification;
		/// <summary>
		/// Assigned only in the constructor and private, so every member below works on this one
		/// core's state.
		/// </summary>
		private BlockCore m_core;

		#region Constructors

		protected Component()
		{
			m_strHelpUrl = null;
			// Blocks compare m_status with text; each run sets it to "No Errors" first.
			m_status = "No Errors.";
			m_exceptionNotification = new ExceptionNotification();
			// The block is passed in both argument positions; the core calls back into the
			// protected run steps through the IBlockOwner members at the end of the class.
			m_core = new BlockCore(this, this);
		}

		#endregion

		#region Public properties

		[Browsable(false)]
		public object ControlIn
		{
			get { return m_core.m_controlIn; }
			// The value is stored before PropertySet, so the core already holds it when told that
			// the ControlIn pin was set.
			set { m_core.m_controlIn = value; PropertySet(PinNames.ControlIn); }
		}

		[Browsable(false)]
		public bool CancelBlock
		{
			get { return m_core.m_bCancelBlock; }
			set { m_core.m_bCancelBlock = value; }
		}

		[Browsable(false)]
		public string Status
		{
			get { return m_status; }
		}

		[Browsable(false), EditorBrowsable(EditorBrowsableState.Never)]
		public string Namespace
		{
			get { return m_core.m_strNamespace; }
			set { m_core.m_strNamespace = value; }
		}

		[Browsable(false), EditorBrowsable(EditorBrowsableState.Never)]
		public string FormName
		{
			get { return m_core.m_strFormName; }
			set { m_core.m_strFormName = value; }
		}

		[Browsable(false), EditorBrowsable(EditorBrowsableState.Never)]
		public string ControlName
		{
			get { return m_core.m_strControlName; }
			set { m_core.m_strControlName = value; }
		}

		[Browsable(false), EditorBrowsable(EditorBrowsableState.Never)]
		public object TalroRix_Tag
		{
			get { return m_core.m_tagData; }
			set { m_core.m_tagData = value; }
		}

		[Browsable(true)]
		public bool AllowThrowExceptions
		{
			get { return m_core.m_bAllowThrowExceptions; }
			set { m_core.m_bAllowThrowExceptions = value; }
		}

		#endregion

		#region Run steps

		protected void CheckLicense()
		{
		}

		/// <summary>
		/// This is empty here, so a block that does not override it does no work when it runs; the
		/// core reaches it through IBlockOwner.RunBlock.
		/// </summary>
		protected virtual void RunBlock()
		{
		}

		/// <summary>
		/// ControlBlock overrides this to raise DataReady with group 1; this version raises no
		/// event.
		/// </summary>
		protected virtual void GenerateDataEvents()
		{
		}

		protected virtual void InvokePendingActions()
		{
		}

		/// <summary>
		/// By default this is the same as ShowHelp, which passes m_strHelpUrl; that field stays
		/// null unless a derived block sets it.
		/// </summary>
		protected virtual void QuickHelp()
		{
			ShowHelp();
		}

		/// <summary>
		/// This returns false unless a derived block overrides it, and the engine reads the result
		/// through ITalroRix.ShowPropertyPages.
		/// </summary>
		protected virtual bool ShowPropertyPages()
		{
			return false;
		}

		protected virtual void ShowHelp()
		{
			m_core.ShowHelp(m_strHelpUrl);
		}

		/// <summary>
		/// Button.PerformClick calls this, and so does ControlBlock.RunFrom for a control that no
		/// wire writes to.
		/// </summary>
		public void Operate()
		{
			m_core.Operate();
		}

		protected virtual void UpdateBlockOutputs()
		{
			m_core.UpdateBlockOutputs();
		}

		protected void InvalidateAllOutputPins()
		{
			m_core.InvalidateAllOutputPins();
		}

		protected void ValidateAllOutputPins()
		{
			m_core.ValidateAllOutputPins();
		}

		protected TalroRixPin AddPin(string name, PinType type, int groupNumber)
		{
			return m_core.AddPin(name, type, groupNumber);
		}

		protected void PropertySet(string propName)
		{
			m_core.PropertySet(propName);
		}

		protected void InvokeActionList()
		{
			m_core.InvokeActionList();
		}

		protected void YieldBlock()
		{
			m_core.YieldBlock();
		}

		protected void RaiseEvent(System.EventHandler outputEvent, int groupNumber)
		{
			m_core.RaiseEvent(outputEvent, groupNumber);
		}

		protected void ValidateRemainingOutputs()
		{
			m_core.ValidateRemainingOutputs();
		}

		/// <summary>
		/// Throws if the name is not a registered pin.
		/// </summary>
		protected bool ActionPending(string name)
		{
			return m_core.GetPin(name).ActionPending;
		}

		protected void ReportError(System.Exception e)
		{
			m_core.ReportError(e);
		}

		protected void RaiseValidateGroup(int nGroupNumber, bool bValid)
		{
			m_core.RaiseValidateGroup(nGroupNumber, bValid);
		}

		#endregion

		#region Events

		/// <summary>
		/// The handlers are stored in the core, which raises them; no member of this class invokes
		/// them.
		/// </summary>
		public event System.EventHandler PreRunBlock
		{
			add { m_core.PreRunBlock += value; }
			remove { m_core.PreRunBlock -= value; }
		}

		public event System.EventHandler PostRunBlock
		{
			add { m_core.PostRunBlock += value; }
			remove { m_core.PostRunBlock -= value; }
		}

		public event System.EventHandler ControlOut
		{
			add { m_core.ControlOut += value; }
			remove { m_core.ControlOut -= value; }
		}

		public event System.EventHandler StatusReady
		{
			add { m_core.StatusReady += value; }
			remove { m_core.StatusReady -= value; }
		}

		public event ValidateGroupEventHandler ValidateGroup
		{
			add { m_core.ValidateGroup += value; }
			remove { m_core.ValidateGroup -= value; }
		}

		public event ErrorOccurredEventHandler ErrorOccurred
		{
			add { m_core.ErrorOccurred += value; }
			remove { m_core.ErrorOccurred -= value; }
		}

		#endregion

		#region ITalroRix and IBlockOwner

		/// <summary>
		/// These give the engine the same values as the public properties, and ITalroRix.Tag maps
		/// onto TalroRix_Tag.
		/// </summary>
		string ITalroRix.Namespace { get { return Namespace; } set { Namespace = value; } }

		string ITalroRix.FormName { get { return FormName; } set { FormName = value; } }

		string ITalroRix.ControlName { get { return ControlName; } set { ControlName = value; } }

		object ITalroRix.Tag { get { return TalroRix_Tag; } set { TalroRix_Tag = value; } }

		bool ITalroRix.GetDiagramInitiated() { return m_core.m_diagramInitiated; }

		/// <summary>
		/// Diagram.Initialize sets this to true for each block it finds among a form's fields.
		/// </summary>
		void ITalroRix.SetDiagramInitiated(bool value) { m_core.m_diagramInitiated = value; }

		bool ITalroRix.GetIsWired() { return m_core.m_bIsWired; }

		/// <summary>
		/// ControlBlock.RunFrom reads this flag: a wired control goes through PropertySet, and any
		/// other control calls Operate at once.
		/// </summary>
		void ITalroRix.SetIsWired(bool value) { m_core.m_bIsWired = value; }

		bool ITalroRix.GetControlInConnected() { return m_core.m_bControlInConnected; }

		void ITalroRix.SetControlInConnected(bool value) { m_core.m_bControlInConnected = value; }

		bool ITalroRix.GetPropertyValid(string propName) { return m_core.GetPropertyValid(propName); }

		void ITalroRix.SetPropertyValid(string propName, bool bValid) { m_core.SetPropertyValid(propName, bValid); }

		void ITalroRix.ShowHelp() { ShowHelp(); }

		void ITalroRix.QuickHelp() { QuickHelp(); }

		bool ITalroRix.ShowPropertyPages() { return ShowPropertyPages(); }

		PinType ITalroRix.GetPinType(string propName) { return m_core.GetPinType(propName); }

		/// <summary>
		/// These forward to the protected virtual steps, so the core runs a derived block's
		/// overrides.
		/// </summary>
		void IBlockOwner.RunBlock() { RunBlock(); }

		void IBlockOwner.GenerateDataEvents() { GenerateDataEvents(); }

		void IBlockOwner.InvokePendingActions() { InvokePendingActions(); }

		void IBlockOwner.UpdateBlockOutputs() { UpdateBlockOutputs(); }

		#endregion
	}
}
