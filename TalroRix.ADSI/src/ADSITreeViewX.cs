/*
 * An abstract TreeView base that makes a tree control act as a block in a pin-based dataflow
 * diagram. Pins live in a hashtable keyed by name; property setters call PropertySet, which, when
 * the control is wired, sends the pin to a handler for its pin type that updates validity or
 * pending-action flags and calls Pretrigger. Once every input pin is valid and data has arrived
 * (plus ControlIn, if it is connected), Trigger raises PreRunBlock, runs the subclass's RunBlock,
 * raises PostRunBlock and then publishes outputs through data, status and ControlOut events. The
 * diagram drives wiring and validity through the explicit ITalroRix members, and errors flow
 * through ReportError.
 */
namespace TalroRix.ADSI
{
    using System;
    using System.ComponentModel;
    using System.Windows.Forms;
    using TalroRix;

    [DefaultEventAttribute("PostRunBlock")]
    public abstract class ADSITreeViewX : System.Windows.Forms.TreeView, ITalroRix
    {
        /// <summary>
        /// When true, ReportError rethrows the exception after raising ErrorOccurred and passing it
        /// to ErrorManager; it starts false.
        /// </summary>
        private bool m_bAllowThrowExceptions;
        /// <summary>
        /// Resolved lazily from the registry the first time ShowHelp runs while it is null; it is
        /// set only after a full path has been built.
        /// </summary>
        protected string m_strHelpFile;
        /// <summary>
        /// A null value makes ShowHelp do nothing; subclasses set it to their help topic.
        /// </summary>
        protected string m_strHelpUrl;
        /// <summary>
        /// True only while ValidateGroup handlers run; setPropertyValid ignores every call during
        /// that time, so a handler cannot feed validity back into this block.
        /// </summary>
        private bool m_bBusyValidating;
        /// <summary>
        /// Set to "No Errors." here; subclasses overwrite it during RunBlock, and the Status
        /// property exposes it.
        /// </summary>
        protected string m_status;

        /// <summary>
        /// Keyed by pin name. PropertySet, GetPin and getPropertyValid look pins up by property
        /// name, so each pin must be registered under the name of the member it stands for.
        /// </summary>
        private System.Collections.Hashtable m_pinList;
        private object m_controlIn;
        private bool m_bCancelBlock;
        /// <summary>
        /// Depth of nested Trigger calls. Only depth 1 runs the block, and the invalidation
        /// handlers cascade to the outputs only at depth 1 or less.
        /// </summary>
        private long m_recursionCount;
        private string m_strNamespace;
        private string m_strFormName;
        private string m_strControlName;
        /// <summary>
        /// These three flags are written only through the explicit ITalroRix setters.
        /// </summary>
        private bool m_diagramInitiated;
        private bool m_bIsWired;
        private bool m_bControlInConnected;
        private object m_tagData;
        private TalroRixPin m_ciPin;
        private TalroRixPin m_coPin;
        protected ExceptionNotification m_exceptionNotification;
        /// <summary>
        /// Pretrigger's gating flags; Trigger clears both after each depth-1 run.
        /// </summary>
        private bool m_bControlInReceived;
        private bool m_bDataReceived;
        private System.ComponentModel.License m_license = null;

        /// <summary>
        /// The hashtable must exist before the first AddPin call, because AddPin catches only
        /// ArgumentException and would otherwise fail with a NullReferenceException on
        /// m_pinList.Add.
        /// </summary>
        protected ADSITreeViewX() : base()
        {
            m_controlIn = true;
            m_strFormName = "";
            m_strControlName = "";

            m_strHelpFile = null;
            m_strHelpUrl = null;

            m_bIsWired = false;
            m_bControlInConnected = false;
            m_bCancelBlock = false;
            m_bBusyValidating = false;
            m_bControlInReceived = false;
            m_bDataReceived = false;
            m_status = "No Errors.";

            m_bAllowThrowExceptions = false;
            m_exceptionNotification = new ExceptionNotification();

            Wire.AddTalroRixControl(this);

            m_pinList = new System.Collections.Hashtable();

            // The pin is registered under PinNames.ControlIn, the same name the ControlIn setter
            // passes to PropertySet, so setting that property reaches DataReceivedOnCI.
            m_ciPin = AddPin(PinNames.ControlIn, PinType.ControlIn, PinGroup.None);

            m_coPin = AddPin(PinNames.ControlOut, PinType.ControlOut, PinGroup.ControlOut);
        }

        protected void CheckLicense()
        {
        }

        [Browsable(false)]
        public object ControlIn
        {
            get { return m_controlIn; }
            // The value is stored before PropertySet runs, so any block run that this set starts
            // already sees the new value.
            set { m_controlIn = value; PropertySet(PinNames.ControlIn); }
        }

        [Browsable(false)]
        public bool CancelBlock
        {
            get { return m_bCancelBlock; }
            // PreRunBlock and PostRunBlock handlers set this to skip RunBlock or the output
            // update. YieldBlock also sets it when the diagram is terminating. Trigger resets it
            // to false at the start of each run.
            set { m_bCancelBlock = value; }
        }

        [Browsable(false)]
        public string Status
        {
            get { return m_status; }
        }

        [Browsable(false),EditorBrowsable(EditorBrowsableState.Never)]
        public string Namespace
        {
            get { return m_strNamespace; }
            set { m_strNamespace = value; }
        }

        [Browsable(false),EditorBrowsable(EditorBrowsableState.Never)]
        public string FormName
        {
            get { return m_strFormName; }
            set { m_strFormName = value; }
        }

        [Browsable(false),EditorBrowsable(EditorBrowsableState.Never)]
        public string ControlName
        {
            get { return m_strControlName; }
            set { m_strControlName = value; }
        }

        [Browsable(false),EditorBrowsable(EditorBrowsableState.Never)]
        public object TalroRix_Tag
        {
            get { return m_tagData; }
            set { m_tagData = value; }
        }

        [Browsable(true)]
        public bool AllowThrowExceptions
        {
            get { return m_bAllowThrowExceptions; }
            set { m_bAllowThrowExceptions= value; }
        }

        /// <summary>
        /// Override point for the block's work. It runs only inside Trigger at depth 1, after
        /// PreRunBlock and only when that event did not set CancelBlock.
        /// </summary>
        protected virtual void RunBlock()
        {
        }

        /// <summary>
        /// UpdateBlockOutputs calls this first, before the status, remaining-output and ControlOut
        /// steps.
        /// </summary>
        protected virtual void GenerateDataEvents()
        {
        }

        /// <summary>
        /// InvokeActionList calls this before it clears every ActionPending flag, so overrides
        /// should read ActionPending(name) here.
        /// </summary>
        protected virtual void InvokePendingActions()
        {
        }

        protected virtual void QuickHelp()
        {
            ShowHelp();
        }

        protected virtual bool ShowPropertyPages()
        {
            return false;
        }

        /// <summary>
        /// Builds the help file path from the install key and, if any step of that throws, from the
        /// component-suite key. A missing key makes OpenSubKey return null, and the GetValue call
        /// on it then throws, which moves to the fallback. Any failure in the fallback or in
        /// Help.ShowHelp is swallowed by the outer catch, so no help appears and the next call
        /// tries again.
        /// </summary>
        protected virtual void ShowHelp()
        {
            try
            {
                if (m_strHelpUrl != null)
                {
                    if (m_strHelpFile == null)
                    {
                        Microsoft.Win32.RegistryKey sweRegKey = 
                            Microsoft.Win32.Registry.LocalMachine;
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
                    // Provides the parent control that Help.ShowHelp requires.
                    Form frm = new Form();
                    Help.ShowHelp(frm, m_strHelpFile, m_strHelpUrl);
                }
            }
            catch (System.Exception )
            {
            }
        }

        /// <summary>
        /// Lets code run the block on demand without waiting for Pretrigger's input checks; the
        /// recursion guard in Trigger still applies.
        /// </summary>
        public void Operate()
        {
            Diagram.ShowTrialVersionInfoOnce();

            Trigger();
        }

        /// <summary>
        /// Raises ValidateGroup for PinGroup.All with false first, then marks each DataOut and
        /// ControlOut pin invalid locally. ValidateAllOutputPins is the mirror image with true.
        /// </summary>
        protected void InvalidateAllOutputPins()
        {
            RaiseValidateGroup(PinGroup.All, false);
            foreach (TalroRixPin pin in m_pinList.Values)
                if (pin.Type == PinType.DataOut || pin.Type == PinType.ControlOut)
                    pin.Valid = false;
        }

        protected void ValidateAllOutputPins()
        {
            RaiseValidateGroup(PinGroup.All, true);
            foreach (TalroRixPin pin in m_pinList.Values)
                if (pin.Type == PinType.DataOut || pin.Type == PinType.ControlOut)
                    pin.Valid = true;
        }

        /// <summary>
        /// A duplicate name makes Hashtable.Add throw ArgumentException, so the first pin is kept
        /// and this returns null. A null name throws ArgumentNullException, which derives from
        /// ArgumentException, so it also returns null.
        /// </summary>
        protected TalroRixPin AddPin(string name, PinType type, int groupNumber)
        {
            {
                TalroRixPin newPin;

                newPin = new TalroRixPin(name, type, true, groupNumber);
                try
                {
                    m_pinList.Add(name, newPin);
                    return newPin;
                }
                catch (System.ArgumentException)
                {
                }
            }
            return null;
        }

        /// <summary>
        /// Data arriving on a DataIn pin sets m_bDataReceived, which is one of the conditions
        /// Pretrigger needs before it calls Trigger.
        /// </summary>
        private void DataReceivedOnDI(TalroRixPin diPin)
        {
            if (diPin != null)
            {
                diPin.Valid = true;
                m_bDataReceived = true;
                Pretrigger();
            }
        }

        /// <summary>
        /// Cascades to the outputs only outside a nested run and only when ControlIn is not
        /// connected. With ControlIn connected, the outputs are left untouched when a data input
        /// becomes invalid.
        /// </summary>
        private void InvalidateDI(TalroRixPin diPin)
        {
            if (diPin != null)
            {
                diPin.Valid = false;
                if (m_recursionCount <= 1 && m_bControlInConnected == false)
                    InvalidateAllOutputPins();
            }
        }

        private void ValidateDI(TalroRixPin diPin)
        {
            if (diPin != null)
            {
                diPin.Valid = true;
                Pretrigger();
            }
        }

        /// <summary>
        /// ClassIn data does not set m_bDataReceived. On its own it can make Pretrigger validate
        /// the outputs, but not run the block.
        /// </summary>
        private void DataReceivedOnSI(TalroRixPin siPin)
        {
            if (siPin != null)
            {
                siPin.Valid = true;
                Pretrigger();
            }
        }

        private void InvalidateSI(TalroRixPin siPin)
        {
            if (siPin != null)
                siPin.Valid = false;
        }

        private void ValidateSI(TalroRixPin siPin)
        {
            if (siPin != null)
            {
                siPin.Valid = true;
                Pretrigger();
            }
        }

        /// <summary>
        /// Control arriving sets both flags, so with ControlIn connected this is what lets
        /// Pretrigger call Trigger.
        /// </summary>
        private void DataReceivedOnCI(TalroRixPin ciPin)
        {
            if (ciPin != null)
            {
                ciPin.Valid = true;
                m_bDataReceived = true;
                m_bControlInReceived = true;
                Pretrigger();
            }
        }

        /// <summary>
        /// Unlike InvalidateDI, this cascades whether or not ControlIn is connected.
        /// </summary>
        private void InvalidateCI(TalroRixPin ciPin)
        {
            if (ciPin != null)
            {
                ciPin.Valid = false;
                if (m_recursionCount <= 1)
                    InvalidateAllOutputPins();
            }
        }

        private void ValidateCI(TalroRixPin ciPin)
        {
            if (ciPin != null)
            {
                ciPin.Valid = true;
                Pretrigger();
            }
        }

        /// <summary>
        /// Action pins record a pending action instead of validity; InvokeActionList, reached
        /// through Pretrigger, acts on it and then clears it.
        /// </summary>
        private void DataReceivedOnAI(TalroRixPin aiPin)
        {
            if (aiPin != null)
            {
                aiPin.ActionPending = true;
                Pretrigger();
            }
        }

        /// <summary>
        /// ActionIn invalidation and every RedirectIn handler leave all state unchanged.
        /// </summary>
        private void InvalidateAI(TalroRixPin aiPin)
        {
        }

        private void ValidateAI(TalroRixPin aiPin)
        {
            if (aiPin != null)
                Pretrigger();
        }

        private void DataReceivedOnRI(TalroRixPin riPin)
        {
        }

        private void InvalidateRI(TalroRixPin riPin)
        {
        }

        private void ValidateRI(TalroRixPin riPin)
        {
        }

        /// <summary>
        /// Stops at the first invalid input. It returns true when the block has no input pins.
        /// </summary>
        private bool AllInputPinsAreValid()
        {
            bool retVal = true;
            foreach (TalroRixPin pin in m_pinList.Values)
                if (pin.IsInputPin() && !pin.Valid)
                {
                    retVal = false;
                    break;
                }

            return retVal;
        }

        /// <summary>
        /// Does nothing once Diagram.ShouldTerminate() returns true. When wired, the pin is routed
        /// to its type's handler, and a name with no pin is ignored. When unwired, only ActionIn
        /// pins act: the action list runs at once. In this branch the name must be a registered
        /// pin, because the GetPin result is used without a null check.
        /// </summary>
        protected void PropertySet(string propName)
        {
            if (!Diagram.ShouldTerminate())
            {
                if (m_bIsWired)
                {
                    TalroRixPin pin = GetPin(propName);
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
                                DataReceivedOnSI(pin);
                                break;
                            case PinType.ActionIn:
                                DataReceivedOnAI(pin);
                                break;
                            case PinType.RedirectIn:
                                DataReceivedOnRI(pin);
                                break;
                        }
                    }
                }
                else
                {
                    TalroRixPin pin = GetPin(propName);
                    if (pin.Type == PinType.ActionIn)
                    {
                        // The flag must be set before InvokeActionList so that
                        // InvokePendingActions sees this action. InvokeActionList clears every
                        // action flag afterwards anyway.
                        pin.ActionPending = true;
                        InvokeActionList();
                        pin.ActionPending = false;
                    }
                }
            }
        }

        /// <summary>
        /// The diagram reaches this through ITalroRix.SetPropertyValid. Calls made while
        /// ValidateGroup handlers run are dropped, and a name with no pin is ignored.
        /// </summary>
        private void setPropertyValid(string propName, bool valid)
        {
            if (!m_bBusyValidating)
            {
                TalroRixPin pin = GetPin(propName);
                if (pin != null)
                    switch (pin.Type)
                    {
                        case PinType.ControlIn:
                            if (valid)
                                ValidateCI(pin);
                            else
                                InvalidateCI(pin);
                            break;
                        case PinType.DataIn:
                            if (valid)
                                ValidateDI(pin);
                            else
                                InvalidateDI(pin);
                            break;
                        case PinType.ClassIn:
                            if (valid)
                                ValidateSI(pin);
                            else
                                InvalidateSI(pin);
                            break;
                        case PinType.ActionIn:
                            if (valid)
                                ValidateAI(pin);
                            else
                                InvalidateAI(pin);
                            break;
                        case PinType.RedirectIn:
                            if (valid)
                                ValidateRI(pin);
                            else
                                InvalidateRI(pin);
                            break;
                    }
            }
        }

        /// <summary>
        /// Example: ControlIn not connected and a DataIn set, so m_bDataReceived is true and
        /// Trigger runs. Example: ControlIn connected and only data has arrived, so the outputs are
        /// validated and the run waits for ControlIn. Example: only ClassIn set, so m_bDataReceived
        /// is false and the outputs are just validated. In every case the action list runs
        /// afterwards.
        /// </summary>
        private void Pretrigger()
        {
            if (AllInputPinsAreValid())
            {
                if (m_bDataReceived && (m_bControlInConnected == false || m_bControlInReceived))
                    Trigger();
                else
                    ValidateAllOutputPins();
                InvokeActionList();
            }
        }

        protected void InvokeActionList()
        {
            //Raise the trigger for each pin that has an action pending.
            InvokePendingActions();

            //Reset the pending flag
            foreach (TalroRixPin pin in m_pinList.Values)
                if (pin.Type == PinType.ActionIn)
                    pin.ActionPending = false;
        }

        /// <summary>
        /// The count is raised before the depth check and lowered in finally, so it returns to its
        /// old value even if ReportError rethrows. Calls made from event handlers during a run
        /// arrive at depth 2 or more and do nothing.
        /// </summary>
        private void Trigger()
        {
            m_recursionCount++;
            try
            {
                if (m_recursionCount == 1)
                {
                    m_bCancelBlock = false;

                    RaisePreRunBlock();
                    if (!m_bCancelBlock)
                    {
                        RunBlock();
                        RaisePostRunBlock();
                        if (!m_bCancelBlock)
                            UpdateBlockOutputs();
                        else
                            ValidateAllOutputPins();
                    }
                    else
                        ValidateAllOutputPins();
                    //Reset Pretrigger
                    m_bDataReceived = false;
                    // An exception from any earlier step jumps to the catch and skips this reset,
                    // so both flags stay set.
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

        /// <summary>
        /// ControlOut is raised last, so downstream blocks receive control only after every DataOut
        /// pin has been validated.
        /// </summary>
        protected virtual void UpdateBlockOutputs()
        {
            GenerateDataEvents();
            RaiseStatusReady();

            ValidateRemainingOutputs();

            RaiseControlOut();
        }

        /// <summary>
        /// Returns false for a name that has no pin.
        /// </summary>
        private bool getPropertyValid(string propName)
        {
            TalroRixPin pin = (TalroRixPin)m_pinList[propName];
            return (pin != null && pin.Valid);
        }

        /// <summary>
        /// Intended to be called inside long RunBlock loops. It pumps window messages and, on
        /// termination, sets CancelBlock; Trigger checks that flag after PostRunBlock and then
        /// validates the outputs instead of updating them.
        /// </summary>
        protected void YieldBlock()
        {
            System.Windows.Forms.Application.DoEvents();
            if (Diagram.ShouldTerminate())
                m_bCancelBlock = true;
        }

        /// <summary>
        /// The group's pins are marked valid before the handlers run, so handlers that read the
        /// outputs see them as valid. The pins are marked even when there are no subscribers.
        /// </summary>
        protected void RaiseEvent(System.EventHandler outputEvent, int groupNumber)
        {
            foreach (TalroRixPin pin in m_pinList.Values)
                if (pin.GroupNumber == groupNumber)
                    pin.Valid = true;

            System.EventArgs e;
            if (outputEvent != null)
            {
                e = new System.EventArgs();
                outputEvent(this, e);
            }
        }

        /// <summary>
        /// Each group is raised once even when several of its pins were invalid. Example: pins A
        /// and B in group 2 plus pin C in group 3 were invalid, so ValidateGroup is raised for
        /// group 2 and then for group 3.
        /// </summary>
        protected void ValidateRemainingOutputs()
        {
            System.Collections.ArrayList groupList 
                = new System.Collections.ArrayList();

            foreach (TalroRixPin pin in m_pinList.Values)
                if (pin.Type == PinType.DataOut && !pin.Valid)
                {
                    pin.Valid = true;
                    if (!groupList.Contains(pin.GroupNumber))
                        groupList.Add(pin.GroupNumber);
                }

            if (groupList.Count > 0)
                foreach (int group in groupList)
                    RaiseValidateGroup(group, true);
        }

        private TalroRixPin GetPin(string name)
        {
            {
                TalroRixPin pin = (TalroRixPin)m_pinList[name];
                return pin;
            }
        }

        /// <summary>
        /// The name must be a registered pin; an unknown name gives a null pin and a
        /// NullReferenceException.
        /// </summary>
        protected bool ActionPending(string name)
        {
            {
                TalroRixPin pin = (TalroRixPin)m_pinList[name];
                return pin.ActionPending;
            }
        }

        /// <summary>
        /// Runs in this order: the ErrorOccurred event, then ErrorManager, then the optional
        /// rethrow. Subscribers therefore always hear about the error before any exception leaves
        /// this method.
        /// </summary>
        protected void ReportError(System.Exception e)
        {
            RaiseErrorOccurred(e);
            global::TalroRix.ErrorManager.ThrowError(this, e);
            if (m_bAllowThrowExceptions)
                throw e;
        }

        public event System.EventHandler PreRunBlock = null;

        protected void RaisePreRunBlock()
        {
            System.EventArgs e;
            if (PreRunBlock != null)
            {
                e = new System.EventArgs();
                PreRunBlock(this, e);
            }
        }

        public event System.EventHandler PostRunBlock = null;

        protected void RaisePostRunBlock()
        {
            System.EventArgs e;
            if (PostRunBlock != null)
            {
                e = new System.EventArgs();
                PostRunBlock(this, e);
            }
        }

        public event System.EventHandler ControlOut = null;

        protected void RaiseControlOut()
        {
            RaiseEvent(ControlOut, PinGroup.ControlOut);
        }

        public event System.EventHandler StatusReady = null;

        protected void RaiseStatusReady()
        {
            RaiseEvent(StatusReady, PinGroup.Status);
        }

        public event ValidateGroupEventHandler ValidateGroup = null;

        protected void RaiseValidateGroup(int nGroupNumber, bool bValid)
        {
            if (ValidateGroup != null)
            {
                ValidateGroupEventArgs e = new ValidateGroupEventArgs(nGroupNumber, bValid);
                if (e != null)
                {
                    // The flag blocks setPropertyValid from re-entering while handlers run; it is
                    // cleared even if a handler throws.
                    m_bBusyValidating = true;
                    try
                    {
                        ValidateGroup(this, e);
                    }
                    finally
                    {
                        m_bBusyValidating = false;
                    }
                }
            }
        }

        public event ErrorOccurredEventHandler ErrorOccurred = null;

        protected void RaiseErrorOccurred(System.Exception e)
        {
            if (ErrorOccurred != null)
            {
                ErrorOccurredEventArgs eoe = new ErrorOccurredEventArgs(e);
                if (eoe != null)
                    ErrorOccurred(this, eoe);
            }
        }

        /// <summary>
        /// The explicit interface members share fields with the public Namespace, FormName,
        /// ControlName and TalroRix_Tag properties, so both paths always read and write the same
        /// values.
        /// </summary>
        string ITalroRix.Namespace
        {
            get
            {
                return m_strNamespace;
            }
            set
            {
                m_strNamespace = value;
            }
        }

        string ITalroRix.FormName
        {
            get
            {
                return m_strFormName;
            }
            set
            {
                m_strFormName = value;
            }
        }

        string ITalroRix.ControlName
        {
            get
            {
                return m_strControlName;
            }
            set
            {
                m_strControlName = value;
            }
        }

        /// <summary>
        /// Maps to m_tagData, not to the TreeView's own Control.Tag.
        /// </summary>
        object ITalroRix.Tag
        {
            get
            {
                return m_tagData;
            }
            set
            {
                m_tagData = value;
            }
        }

        bool ITalroRix.GetDiagramInitiated()
        {
            return m_diagramInitiated;
        }

        void ITalroRix.SetDiagramInitiated(bool value)
        {
            m_diagramInitiated = value;
        }

        bool ITalroRix.GetIsWired()
        {
            return m_bIsWired;
        }

        /// <summary>
        /// Switches PropertySet between routing pins to their handlers and the immediate
        /// action-only mode.
        /// </summary>
        void ITalroRix.SetIsWired(bool value)
        {
            m_bIsWired = value;
        }

        bool ITalroRix.GetControlInConnected()
        {
            return m_bControlInConnected;
        }

        /// <summary>
        /// Changes how Pretrigger gates a run and whether InvalidateDI cascades to the outputs.
        /// </summary>
        void ITalroRix.SetControlInConnected(bool value)
        {
            m_bControlInConnected = value;
        }

        bool ITalroRix.GetPropertyValid(string propName)
        {
            return getPropertyValid(propName);
        }

        void ITalroRix.SetPropertyValid(string propName, bool bValid)
        {
            setPropertyValid(propName, bValid);
        }

        void ITalroRix.ShowHelp()
        {
            ShowHelp();
        }

        void ITalroRix.QuickHelp()
        {
            QuickHelp();
        }

        bool ITalroRix.ShowPropertyPages()
        {
            return ShowPropertyPages();
        }

        /// <summary>
        /// Returns PinType.NotAPin for any name that has no pin.
        /// </summary>
        PinType ITalroRix.GetPinType(string propName)
        {
            {
                TalroRixPin pin = GetPin(propName);
                if (pin != null)
                    return pin.Type;
            }
            return PinType.NotAPin;
        }

        /// <summary>
        /// All three checks below carry Conditional("DEBUG"), so calls to them are removed from
        /// builds that do not define DEBUG.
        /// </summary>
        [System.Diagnostics.Conditional("DEBUG")]
        protected void TestOutputPinStates()
        {
            bool badState = false;
            System.Collections.ArrayList badPins = new System.Collections.ArrayList();

            foreach (TalroRixPin pin in m_pinList.Values)
                if (pin.Type == PinType.DataOut && !pin.Valid)
                {
                    badState = true;
                    badPins.Add(pin.Name);
                }
            if (badState == true)
                foreach (string name in badPins)
                {
                }
        }

        /// <summary>
        /// Looks for a public or non-public instance property, then event, then method with the
        /// pin's name. bVerify becomes true at the first match and false when none is found.
        /// </summary>
        [System.Diagnostics.Conditional("DEBUG")]
        protected void VerifyKeyName(string pinName, ref bool bVerify)
        {
            System.Type myType = this.GetType();
            string msg = string.Empty;
            System.Reflection.PropertyInfo pInfo 
                = myType.GetProperty(pinName,
                System.Reflection.BindingFlags.Public 
                | System.Reflection.BindingFlags.Instance);
            System.Reflection.PropertyInfo nsPInfo 
                = myType.GetProperty(pinName,
                System.Reflection.BindingFlags.NonPublic 
                | System.Reflection.BindingFlags.Instance);

            if (pInfo != null || nsPInfo != null)
            {
                bVerify = true;
                return;
            }

            System.Reflection.EventInfo eInfo 
                = myType.GetEvent(pinName,
                System.Reflection.BindingFlags.Public 
                | System.Reflection.BindingFlags.Instance);
            System.Reflection.EventInfo nsEInfo 
                = myType.GetEvent(pinName,
                System.Reflection.BindingFlags.NonPublic 
                | System.Reflection.BindingFlags.Instance);

            if (eInfo != null || nsEInfo != null)
            {
                bVerify = true;
                return;
            }

            System.Reflection.MethodInfo mInfo 
                = myType.GetMethod(pinName,
                System.Reflection.BindingFlags.Public 
                | System.Reflection.BindingFlags.Instance);
            System.Reflection.MethodInfo nsMInfo 
                = myType.GetMethod(pinName,
                System.Reflection.BindingFlags.NonPublic 
                | System.Reflection.BindingFlags.Instance);

            if (mInfo != null || nsMInfo != null)
            {
                bVerify = true;
                return;
            }

            bVerify = false;
            msg = string.Format("*** {0} is not a Property, " +
                "Event or Method of {1}. ***",
                pinName, this.ToString());
        }

        /// <summary>
        /// Sets bVerify to false when the name already has a pin; otherwise bVerify keeps the value
        /// the caller passed in.
        /// </summary>
        [System.Diagnostics.Conditional("DEBUG")]
        protected void CheckPinRedundancy(string pinName, ref bool bVerify)
        {
            string msg = string.Empty;
            TalroRixPin spin = (TalroRixPin)m_pinList[pinName];
            if (spin != null)
            {
                bVerify = false;
                msg = string.Format("*** {0} is already contained in " +
                    "the {1} pin list. ***",
                    pinName, this.ToString());
            }
        }

        /// <summary>
        /// Breaks into the debugger on null, such as the result of AddPin for a duplicate name.
        /// </summary>
        [System.Diagnostics.Conditional("DEBUG")]
        protected void AssertPin(object ob)
        {
            if (ob == null)
                System.Diagnostics.Debugger.Break();
        }
    }
}
