/*
 * Watches a directory for file changes and raises DataReady with the name, the old name and the
 * change type of the latest event. Path and Filter pass straight to an inner
 * System.IO.FileSystemWatcher, which stays disabled until RunBlock turns it on; Break turns it
 * off. Changed, Created and Deleted events go to OnFileChanged and Renamed to OnFileRenamed. Both
 * handlers write the same output fields and then either raise DataReady at once or restart a
 * timer, so that a burst of events yields one DataReady. The timer's Elapsed handler then raises
 * DataReady for whatever event came last.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using TalroRix;

namespace TalroRix.Sys
{
	[ToolboxBitmap(typeof(FileSystemWatcher))]
	[LicenseProvider(typeof(TalroRixLicenseProvider))]
	public class FileSystemWatcher : Component
	{
		/// <summary>
		/// Source of all file events; it does not raise events until RunBlock sets
		/// EnableRaisingEvents.
		/// </summary>
		private System.IO.FileSystemWatcher fileSystemWatcher1;
		/// <summary>
		/// Debounce timer: each handled event restarts it, and only its Elapsed raises DataReady
		/// while IgnoreMultipleEvents is on.
		/// </summary>
		private System.Timers.Timer timer1;

		// User defined variables
		private string m_fileName;
		/// <summary>
		/// Overwritten by every handled event and read back through the hidden output properties,
		/// so a debounced DataReady reports only the last event of a burst.
		/// </summary>
		private string m_oldFileName;
		private string m_changeType;
		/// <summary>
		/// Selects debounce (true) or one DataReady per file event (false).
		/// </summary>
		private bool m_bIgnoreMultipleEvents;
		/// <summary>
		/// Debounce delay in milliseconds; after clamping in MinimumInterval it is never negative.
		/// </summary>
		private int m_minInterval;
		private bool m_bShowFullPath;
		/// <summary>
		/// Holds the failure from the most recent Path assignment, so that RunBlock can report it
		/// instead of starting to watch.
		/// </summary>
		private ExceptionNotification m_pathExceptionNotification;

		public event System.EventHandler DataReady;

		public FileSystemWatcher()
		{
			// do the license check
			CheckLicense();

			// pin definitions
			AddPin("Path", PinType.StringIn, PinGroup.None);
			AddPin("Filter", PinType.StringIn, PinGroup.None);
			AddPin("Break", PinType.Action, PinGroup.None);
			AddPin("FileName", PinType.StringOut, PinGroup.Output);
			AddPin("OldFileName", PinType.StringOut, PinGroup.Output);
			AddPin("ChangeType", PinType.StringOut, PinGroup.Output);

			m_strHelpUrl = @"Controls\System\File_System_Watcher_component.htm";

			// This call is required by the Windows.Forms Component Designer.
			InitializeComponent();

            // Keeps the timer stopped after designer setup, so no DataReady can fire before the
            // first file event.
            timer1.Stop();

			m_bIgnoreMultipleEvents =			true;
			// Defaults: the timer waits 500 ms of quiet before it reports.
			m_minInterval =						500;
			timer1.Interval =					m_minInterval;
			m_bShowFullPath =					true;

			m_pathExceptionNotification =		new ExceptionNotification();
		}

		private void InitializeComponent()
		{
			this.fileSystemWatcher1 = new System.IO.FileSystemWatcher();
			this.timer1 = new System.Timers.Timer();
			((System.ComponentModel.ISupportInitialize)(this.fileSystemWatcher1)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.timer1)).BeginInit();
			// 
			// fileSystemWatcher1
			// 
			this.fileSystemWatcher1.EnableRaisingEvents = false;
			this.fileSystemWatcher1.Changed += new System.IO.FileSystemEventHandler(this.OnFileChanged);
			this.fileSystemWatcher1.Created += new System.IO.FileSystemEventHandler(this.OnFileChanged);
			this.fileSystemWatcher1.Deleted += new System.IO.FileSystemEventHandler(this.OnFileChanged);
			this.fileSystemWatcher1.Renamed += new System.IO.RenamedEventHandler(this.OnFileRenamed);
			// 
			// timer1
			// 
			this.timer1.Enabled = false;
			this.timer1.Elapsed += new System.Timers.ElapsedEventHandler(this.timer1_Tick);
			((System.ComponentModel.ISupportInitialize)(this.fileSystemWatcher1)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.timer1)).EndInit();

		}

		#region VisibleProperties

		[Description("Gets or sets the path of the directory to watch.")]
		[EditorAttribute(typeof(System.Windows.Forms.Design.FolderNameEditor), typeof(System.Drawing.Design.UITypeEditor))]
		public string Path
		{
			get
			{
				return fileSystemWatcher1.Path;
			}
			set
			{
				// clear any previous exceptions
				m_pathExceptionNotification.Clear();

				try
				{
					// An invalid path is stored as an exception instead of being thrown, so
					// assigning Path itself never fails.
					fileSystemWatcher1.Path = value;
				}

				catch (Exception e)
				{
					// non valid path spec
					m_pathExceptionNotification.Exception = new TalroRixException(e.Message);
				}
			
				// Runs even when the assignment failed, so the pin still registers the set.
				PropertySet("Path");
			}
		}

		[Description("Gets or sets the filter string, used to determine what files are monitored in the directory.")]
		public string Filter
		{
			get
			{
				return fileSystemWatcher1.Filter;
			}
			set 
			{
				fileSystemWatcher1.Filter = value;
				PropertySet("Filter");
			}
		}

		[Description("Gets or sets the type of changes to watch for.")]
		public System.IO.NotifyFilters NotifyFilter
		{
			get
			{
				return fileSystemWatcher1.NotifyFilter;
			}
			set 
			{
				// Unlike Path and Filter, this setter does not call PropertySet.
				fileSystemWatcher1.NotifyFilter = value;
			}
		}

		[Description("Gets or sets a value indicating whether subdirectories within the specified path should be monitored.")]
		public bool IncludeSubdirectories
		{
			get
			{
				return fileSystemWatcher1.IncludeSubdirectories;
			}
			set 
			{
				fileSystemWatcher1.IncludeSubdirectories = value;
			}
		}

		[Description("Gets or sets the size of the internal buffer.")]
		public int InternalBufferSize
		{
			get
			{
				return fileSystemWatcher1.InternalBufferSize;
			}
			set 
			{
				fileSystemWatcher1.InternalBufferSize = value;
			}
		}
		#endregion
		#region HiddenProperties
		
		[Browsable(false)]
		[Description("Gets or sets the name of the file that changed.")]
		public string FileName
		{
			get
			{
				return m_fileName;
			}
			set 
			{
				m_fileName = value;
			}
		}
		
		[Browsable(false)]
		[Description("Gets or sets the original name of the file if a file name change occurred.")]
		public string OldFileName
		{
			get
			{
				return m_oldFileName;
			}
			set 
			{
				m_oldFileName = value;
			}
		}
		
		[Browsable(false)]
		[Description("Gets or sets the type of change that occurred on the file.")]
		public string ChangeType
		{
			get
			{
				return m_changeType;
			}
			set 
			{
				m_changeType = value;
			}
		}
		#endregion
		#region Design-Time Properties

		[Description("Gets or sets value that indicates if multiple events for a single file operation should be ignored.")]
		public bool IgnoreMultipleEvents
        {
			get
			{
				return m_bIgnoreMultipleEvents;
			}
			set 
			{
				m_bIgnoreMultipleEvents = value;
			}
		}

		[Description("Gets or sets the minimum number of milliseconds that should occur between events that are processed.")]
		public int MinimumInterval
		{
			get
			{
				return m_minInterval;
			}
			set 
			{
				m_minInterval = value;
				// Negative intervals are clamped to zero; the timer takes at least 1 ms, since it
				// rejects zero.
				if (m_minInterval < 0)
					m_minInterval = 0;
				timer1.Interval = System.Math.Max(m_minInterval, 1);
			}
		}
		#endregion
		#region Action Properties
		
		[Description("Causes the component to stop watching for changes in the specified files(s).")]
		public Object Break
		{
			set
			{
                // Stops the timer first, so an event still waiting out its debounce interval is
                // dropped and never raises DataReady.
                timer1.Stop();
                fileSystemWatcher1.EnableRaisingEvents = false;
			}
		}
		#endregion
		#region Specialized Properties

        [Description("Gets or sets a value that indicates if the full path will be included in the file name.")]
        public bool ShowFullPath
		{
			get
			{
				return m_bShowFullPath;
			}
			set 
			{
				m_bShowFullPath = value;
			}
		}
		#endregion

		#region Block Overrides
        protected override void RunBlock()
		{
			// Watching starts only if the last Path assignment succeeded; otherwise the stored
			// exception is reported and nothing is watched. Mono takes Path and Filter only when
			// watching starts, so watching stops first.
			fileSystemWatcher1.EnableRaisingEvents = false;
			if (!m_pathExceptionNotification.Flag)
			{
                fileSystemWatcher1.EnableRaisingEvents = true;
			}
			else
			{
				ReportError(m_pathExceptionNotification.Exception);
			}
		}


		/// <summary>
		/// Left empty: DataReady comes only from the file-event handlers and the timer, never just
		/// because RunBlock ran.
		/// </summary>
		protected override void GenerateDataEvents()
		{
		}

		#endregion
		
		#region Event Handlers

		/// <summary>
		/// Handles Changed, Created and Deleted events, which have no old name.
		/// </summary>
		private void OnFileChanged(object sender, System.IO.FileSystemEventArgs e)
		{																			    
			if (m_bShowFullPath)
			{
				m_fileName = e.FullPath;
			}
			else
			{
				m_fileName = e.Name;
			}
			// Cleared, so that a value left by an earlier rename does not carry over to a
			// non-rename event.
			m_oldFileName = string.Empty;
			m_changeType = e.ChangeType.ToString();
			// Each event restarts the countdown. With a 500 ms interval, events at 0, 100 and 200
			// ms give one DataReady at about 700 ms, reporting the event at 200 ms.
			if (m_bIgnoreMultipleEvents)
			{
                timer1.Stop();
                timer1.Enabled = true;
                timer1.Start();
			}
			else
			{
				RaiseDataReady();				
			}
		}

		/// <summary>
		/// Same flow as OnFileChanged, but it also fills the old name in the same full or short
		/// form as the new one.
		/// </summary>
		private void OnFileRenamed(object sender, System.IO.RenamedEventArgs e)
		{
			if (m_bShowFullPath)
			{
				m_fileName = e.FullPath;
				m_oldFileName = e.OldFullPath;
			}
			else
			{
				m_fileName = e.Name;
				m_oldFileName = e.OldName;
			}
			m_changeType = e.ChangeType.ToString();

			if (m_bIgnoreMultipleEvents)
			{
                timer1.Stop();
                timer1.Enabled = true;
                timer1.Start();
			}
			else
			{
				RaiseDataReady();
			}
		}

        /// <summary>
        /// No SynchronizingObject is set, so this runs on a thread-pool thread. The timer is
        /// stopped because AutoReset is left at its default of true, and it would otherwise fire
        /// again every interval.
        /// </summary>
        private void timer1_Tick(object sender, System.Timers.ElapsedEventArgs e)
		{
            timer1.Stop();
			RaiseDataReady();
		}
		#endregion
		
		#region Miscellaneous Functions

		public void RaiseDataReady()
		{
			// Public, so DataReady can also be raised from outside the file events.
			RaiseEvent(DataReady, RunStyle.Normal);
		}
		#endregion
	}
}
