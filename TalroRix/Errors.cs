namespace TalroRix
{
	using System;

	/// <summary>
	/// Holds an error found while a property was set, until the block's run reports it.
	/// </summary>
	public class ExceptionNotification
	{
		private Exception m_exception;

		public ExceptionNotification()
		{
		}

		public Exception Exception
		{
			get { return m_exception; }
			set { m_exception = value; }
		}

		/// <summary>
		/// True while an error is held.
		/// </summary>
		public bool Flag
		{
			get { return m_exception != null; }
		}

		public void Clear()
		{
			m_exception = null;
		}
	}

	/// <summary>
	/// An error of a block, naming the block and, where known, the property.
	/// </summary>
	public class TalroRixException : Exception
	{
		private string m_strControlName;
		private string m_strPropertyName;

		public TalroRixException(string message) : base(message)
		{
		}

		public TalroRixException(string message, string controlName) : base(message)
		{
			m_strControlName = controlName;
		}

		public TalroRixException(string message, string controlName, string propertyName) : base(message)
		{
			m_strControlName = controlName;
			m_strPropertyName = propertyName;
		}

		public string ControlName
		{
			get { return m_strControlName; }
		}

		public string PropertyName
		{
			get { return m_strPropertyName; }
		}
	}

	public class ValidateGroupEventArgs : EventArgs
	{
		private int m_nGroupNumber;
		private bool m_bValid;

		public ValidateGroupEventArgs(int groupNumber, bool valid)
		{
			m_nGroupNumber = groupNumber;
			m_bValid = valid;
		}

		public int GroupNumber
		{
			get { return m_nGroupNumber; }
		}

		public bool Valid
		{
			get { return m_bValid; }
		}
	}

	public delegate void ValidateGroupEventHandler(object sender, ValidateGroupEventArgs e);

	public class ErrorOccurredEventArgs : EventArgs
	{
		private Exception m_exception;

		public ErrorOccurredEventArgs(Exception e)
		{
			m_exception = e;
		}

		public Exception Exception
		{
			get { return m_exception; }
		}
	}

	public delegate void ErrorOccurredEventHandler(object sender, ErrorOccurredEventArgs e);

	/// <summary>
	/// Sends a block's error to the ErrorCatcher of the block's form. An error of a block that no
	/// form holds, or of a form with no ErrorCatcher, goes to the trace output.
	/// </summary>
	public class ErrorManager
	{
		public static void ThrowError(object sender, Exception e)
		{
			ErrorCatcher catcher = Diagram.FindErrorCatcher(sender);
			if (catcher != null)
				catcher.Catch(sender, e);
			else
				System.Diagnostics.Trace.WriteLine(e.Message);
		}
	}
}
