using System;
using System.Diagnostics;
using System.DirectoryServices;
using System.IO;
using System.Windows.Forms;
using TalroRix;
using TalroRix.ADSI;

namespace TalroRix.ADSI.Tests
{
	/// <summary>
	/// The test directory. With LDAP_BASE set, that directory is used; otherwise tests/ldap/slapd.sh
	/// starts a freshly seeded slapd that anyone may write to, on LDAP_PORT (the script's default
	/// without it), and Dispose stops it by the pid in its pid file.
	/// </summary>
	public class DirectoryFixture : IDisposable
	{
		public readonly string Base = Environment.GetEnvironmentVariable("LDAP_BASE");
		private string m_strScript;

		public DirectoryFixture()
		{
			if (!string.IsNullOrEmpty(Base))
				return;
			for (string dir = AppDomain.CurrentDomain.BaseDirectory; dir != null && m_strScript == null; dir = Path.GetDirectoryName(dir))
				if (File.Exists(Path.Combine(dir, "ldap/slapd.sh")))
					m_strScript = Path.Combine(dir, "ldap/slapd.sh");
			Base = Script("start");
		}

		/// <summary>
		/// The path of an entry under the base, e.g. At("cn=Bob Baker,ou=People").
		/// </summary>
		public string At(string dn)
		{
			return Base.Insert(Base.LastIndexOf('/') + 1, dn + ",");
		}

		public DirectoryEntry Entry(string dn)
		{
			return new DirectoryEntry(At(dn));
		}

		private string Script(string verb)
		{
			ProcessStartInfo start = new ProcessStartInfo("sh", "\"" + m_strScript + "\" " + verb);
			start.UseShellExecute = false;
			start.RedirectStandardOutput = true;
			start.EnvironmentVariables["LDAP_ANON_WRITE"] = "1";
			using (Process script = Process.Start(start))
			{
				string output = script.StandardOutput.ReadToEnd().Trim();
				script.WaitForExit();
				if (script.ExitCode != 0)
					throw new InvalidOperationException("tests/ldap/slapd.sh " + verb + " failed");
				return output;
			}
		}

		public void Dispose()
		{
			// The finalizer closes the LDAP connections left open; under Mono one closed while slapd
			// exits can kill the test host, so they are closed before slapd stops.
			GC.Collect();
			GC.WaitForPendingFinalizers();
			if (m_strScript != null)
				Script("stop");
		}
	}

	/// <summary>
	/// A form as the designer writes one: the directory blocks in public fields named after them,
	/// an ErrorCatcher, and the wires a test adds with Join before Start (Diagram.Initialize).
	/// </summary>
	public class DirectoryForm : Form
	{
		public ADSITreeView ADSITreeView1 = new ADSITreeView();
		public ADSISearch ADSISearch1 = new ADSISearch();
		public ReadEntry ReadEntry1 = new ReadEntry();
		public WriteEntry WriteEntry1 = new WriteEntry();
		public CopyEntry CopyEntry1 = new CopyEntry();
		public CreateEntry CreateEntry1 = new CreateEntry();
		public ErrorCatcher ErrorCatcher1 = new ErrorCatcher();
		public Wire Wire1, Wire2;

		public DirectoryForm()
		{
			Name = "Form1";
			foreach (System.Reflection.FieldInfo field in GetType().GetFields())
				if (field.GetValue(this) is ITalroRix)
					((ITalroRix)field.GetValue(this)).ControlName = field.Name;
			Controls.Add(ADSITreeView1);
			Controls.Add(CreateEntry1);
		}

		/// <summary>
		/// Adds a wire from "Block.Property" (or "Block" for a control signal) on trigger to
		/// "Block.Property".
		/// </summary>
		public DirectoryForm Join(string source, string trigger, string sink, int group = 1)
		{
			string[] from = (source + ".").Split('.'), to = sink.Split('.');
			Wire wire = new Wire { Source = "Form1." + from[0], SourceProperty = from[1], TriggerEvent = trigger,
				Sink = "Form1." + to[0], SinkProperty = to[1], SourceGroup = group };
			if (Wire1 == null)
				Wire1 = wire;
			else
				Wire2 = wire;
			return this;
		}

		public DirectoryForm Start()
		{
			Diagram.Initialize(this);
			return this;
		}

		/// <summary>
		/// Shows the form, as a tree selects only once shown, and fills ADSITreeView1 from path.
		/// </summary>
		public ADSITreeView Fill(string path)
		{
			Show();
			ADSITreeView1.Path = path;
			ADSITreeView1.Operate();
			return ADSITreeView1;
		}

		/// <summary>
		/// Once a dialog of type T shows, lets act fill it and then clicks its OK button.
		/// </summary>
		public static void OnDialog<T>(Action<T> act) where T : Form
		{
			Timer timer = new Timer();
			timer.Interval = 50;
			timer.Tick += delegate
			{
				foreach (Form form in Application.OpenForms)
					if (form is T && form.Visible)
					{
						timer.Stop();
						act((T)form);
						foreach (Control control in form.Controls)
							if (control is Button && control.Text == "OK")
								((Button)control).PerformClick();
						return;
					}
			};
			timer.Start();
		}
	}
}
