namespace TalroRix
{
	using System;
	using System.Collections;
	using System.ComponentModel;
	using System.Globalization;
	using System.Reflection;

	/// <summary>
	/// One connection of a diagram: on TriggerEvent of Source it reads SourceProperty and writes it,
	/// converted, to SinkProperty of Sink, synchronously. An empty SourceProperty passes a control
	/// signal. The wire also carries the validity of its SourceGroup to the sink's pin.
	/// Diagram.Initialize joins the wires of a form.
	/// </summary>
	public class Wire : System.ComponentModel.Component
	{
		private static ArrayList s_controls = new ArrayList();

		private bool m_bAllowThrowExceptions;
		private bool m_bBeep;
		private bool m_bCancelBlock;
		private string m_strControlName;
		private bool m_bEnable = true;
		private string m_strFormName;
		private string m_strNamespace;
		private bool m_bOneShotEnable;
		private string m_strSource = "";
		private string m_strSink = "";
		private string m_strSourceProperty = "";
		private string m_strSinkProperty = "";
		private int m_nSourceGroup;
		private string m_strTriggerEvent = "";
		private object m_value;

		private object m_source;
		private object m_sink;
		private PropertyInfo m_sourceProperty;
		private PropertyInfo m_sinkProperty;

		public Wire()
		{
		}

		#region Registry

		/// <summary>
		/// Every block registers here when it is made; Diagram finds by name the blocks that its
		/// form does not hold in a field.
		/// </summary>
		public static void AddTalroRixControl(ITalroRix control)
		{
			lock (s_controls)
			{
				for (int i = s_controls.Count - 1; i >= 0; i--)
					if (!((WeakReference)s_controls[i]).IsAlive)
						s_controls.RemoveAt(i);
				s_controls.Add(new WeakReference(control));
			}
		}

		internal static ITalroRix FindTalroRixControl(string formName, string controlName)
		{
			lock (s_controls)
				foreach (WeakReference reference in s_controls)
				{
					ITalroRix control = reference.Target as ITalroRix;
					if (control != null && control.ControlName == controlName && control.FormName == formName)
						return control;
				}
			return null;
		}

		#endregion

		#region Properties

		public bool AllowThrowExceptions
		{
			get { return m_bAllowThrowExceptions; }
			set { m_bAllowThrowExceptions = value; }
		}

		/// <summary>
		/// When set, each value the wire passes sounds a beep.
		/// </summary>
		public bool Beep
		{
			get { return m_bBeep; }
			set { m_bBeep = value; }
		}

		public bool CancelBlock
		{
			get { return m_bCancelBlock; }
			set { m_bCancelBlock = value; }
		}

		public string ControlName
		{
			get { return m_strControlName; }
			set { m_strControlName = value; }
		}

		/// <summary>
		/// A wire that is not enabled passes nothing.
		/// </summary>
		public bool Enable
		{
			get { return m_bEnable; }
			set { m_bEnable = value; }
		}

		public string FormName
		{
			get { return m_strFormName; }
			set { m_strFormName = value; }
		}

		public string Namespace
		{
			get { return m_strNamespace; }
			set { m_strNamespace = value; }
		}

		/// <summary>
		/// Lets the next value pass even when Enable is off, then clears itself.
		/// </summary>
		public bool OneShotEnable
		{
			get { return m_bOneShotEnable; }
			set { m_bOneShotEnable = value; }
		}

		/// <summary>"Form.Control" of the block whose event drives the wire.</summary>
		public string Source
		{
			get { return m_strSource; }
			set { m_strSource = value; }
		}

		/// <summary>"Form.Control" of the block the wire writes to.</summary>
		public string Sink
		{
			get { return m_strSink; }
			set { m_strSink = value; }
		}

		public string SourceProperty
		{
			get { return m_strSourceProperty; }
			set { m_strSourceProperty = value; }
		}

		public string SinkProperty
		{
			get { return m_strSinkProperty; }
			set { m_strSinkProperty = value; }
		}

		public int SourceGroup
		{
			get { return m_nSourceGroup; }
			set { m_nSourceGroup = value; }
		}

		public string TriggerEvent
		{
			get { return m_strTriggerEvent; }
			set { m_strTriggerEvent = value; }
		}

		/// <summary>
		/// The last value the wire passed.
		/// </summary>
		[Browsable(false)]
		public object Value
		{
			get { return m_value; }
			set { m_value = value; }
		}

		#endregion

		#region Joining and passing

		/// <summary>
		/// Finds source and sink among the form's blocks, hooks the trigger event and the source's
		/// ValidateGroup, and marks the sink wired.
		/// </summary>
		internal void Join(Hashtable blocks, string formName)
		{
			m_source = Find(blocks, formName, m_strSource);
			m_sink = Find(blocks, formName, m_strSink);
			if (m_source == null || m_sink == null)
				return;
			if (m_strSourceProperty != null && m_strSourceProperty.Length > 0)
				m_sourceProperty = GetProperty(m_source.GetType(), m_strSourceProperty);
			m_sinkProperty = GetProperty(m_sink.GetType(), m_strSinkProperty);

			EventInfo trigger = m_source.GetType().GetEvent(m_strTriggerEvent);
			if (trigger != null)
				trigger.AddEventHandler(m_source, Delegate.CreateDelegate(trigger.EventHandlerType, this,
					typeof(Wire).GetMethod("OnTrigger", BindingFlags.NonPublic | BindingFlags.Instance)));
			EventInfo validate = m_source.GetType().GetEvent("ValidateGroup");
			if (validate != null && validate.EventHandlerType == typeof(ValidateGroupEventHandler))
				validate.AddEventHandler(m_source, new ValidateGroupEventHandler(OnValidateGroup));

			ITalroRix sink = m_sink as ITalroRix;
			if (sink != null)
			{
				sink.SetIsWired(true);
				if (m_strSinkProperty == PinNames.ControlIn)
					sink.SetControlInConnected(true);
			}
		}

		private static object Find(Hashtable blocks, string formName, string path)
		{
			string name = path == null ? "" : path.Substring(path.LastIndexOf('.') + 1);
			object block = blocks[name];
			return block != null ? block : Wire.FindTalroRixControl(formName, name);
		}

		/// <summary>
		/// The most derived public property of the name, so a property a block hides with its own
		/// is the one used.
		/// </summary>
		private static PropertyInfo GetProperty(Type type, string name)
		{
			for (; type != null; type = type.BaseType)
			{
				PropertyInfo property = type.GetProperty(name,
					BindingFlags.Public | BindingFlags.Instance | BindingFlags.DeclaredOnly);
				if (property != null)
					return property;
			}
			return null;
		}

		private void OnTrigger(object sender, EventArgs e)
		{
			if (!m_bEnable && !m_bOneShotEnable)
				return;
			m_bOneShotEnable = false;
			try
			{
				m_value = m_sourceProperty == null ? true : m_sourceProperty.GetValue(m_source, null);
				if (m_bBeep)
					System.Media.SystemSounds.Beep.Play();
				m_sinkProperty.SetValue(m_sink, ConvertTo(m_value, m_sinkProperty.PropertyType), null);
			}
			catch (Exception ex)
			{
				Exception error = ex is TargetInvocationException && ex.InnerException != null ? ex.InnerException : ex;
				ErrorManager.ThrowError(this, error);
				if (m_bAllowThrowExceptions)
					throw error;
			}
		}

		private void OnValidateGroup(object sender, ValidateGroupEventArgs e)
		{
			ITalroRix sink = m_sink as ITalroRix;
			if (sink != null && m_bEnable && (e.GroupNumber == m_nSourceGroup || e.GroupNumber == PinGroup.All))
				sink.SetPropertyValid(m_strSinkProperty, e.Valid);
		}

		private static object ConvertTo(object value, Type type)
		{
			if (value == null || type.IsInstanceOfType(value))
				return value;
			if (type.IsEnum)
				return Enum.ToObject(type, value);
			return System.Convert.ChangeType(value, type, CultureInfo.CurrentCulture);
		}

		#endregion
	}
}
