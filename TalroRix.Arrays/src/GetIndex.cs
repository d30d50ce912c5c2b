/*
 * Searches the first dimension of InputArray for SearchValue, starting at StartIndex, and sets
 * Index and NotFound. With AutoIncrement on, each run moves StartIndex to one past Index, so
 * repeated runs step through successive matches. The StartIndex setter also saves its value in
 * m_saveIndex, which is restored when a different array or search value arrives. Input errors are
 * held in m_exceptionNotification, and BadProperty keeps one setter from clearing another's error
 * until RunBlock reports it. GenerateDataEvents raises DataReady on a match and NotFoundReady
 * otherwise.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using TalroRix.Arrays;


namespace TalroRix.Arrays
{
	#region Summary
	/// <summary>
	/// Summary description for GetIndex.
	/// </summary>
	#endregion

	[LicenseProvider(typeof(TalroRixLicenseProvider))]
	[ToolboxBitmap(typeof(GetIndex))]
	public class GetIndex:Component
	{
		private bool BadProperty = false;
		private System.Array m_InputArray = null;

		/// <summary>
		/// Starts true, so NotFound reads true before the first run.
		/// </summary>
		private bool m_notFound = true;
		private bool m_valueFound;
		private bool m_autoIncrement;

		private int m_Index = 0;
		/// <summary>
		/// StartIndex as last set through its property; it is restored into m_StartIndex when the
		/// input array or the search value changes.
		/// </summary>
		private int m_saveIndex;
		/// <summary>
		/// The default search value is a boxed int 0.
		/// </summary>
		private System.Object m_SearchValue = 0;
		private int m_StartIndex = 0;

		#region Constructors & Destructors		

		public GetIndex()
		{	
			CheckLicense();
			m_strHelpUrl = "Controls\\Array\\Get_Index_component.htm";
			BadProperty = false;

			
			AddPin("InputArray",PinType.In,PinGroup.None);
			AddPin("StartIndex",PinType.In,PinGroup.None);
			AddPin("SearchValue",PinType.In,PinGroup.None);
            AddPin("Index",PinType.CInOut,PinGroup.Output);
			AddPin("NotFound",PinType.CInOut,2);

			m_autoIncrement = true;
			m_valueFound = false;
		}
		#endregion
    
        #region Events

        /// <summary>
        /// Occurs when there is data in the NewArray- ready to be read 
        /// </summary>
        public event System.EventHandler DataReady;


		public event System.EventHandler NotFoundReady;

        
		protected override void RunBlock()
		{	
			m_status = "No Errors";
			// Reset at the start of each run so an earlier match does not carry over.
			m_valueFound = false;

			if(m_InputArray == null)
			{
				m_exceptionNotification.Exception = new TalroRixException("InputArray is null",ControlName,"InputArray");
				BadProperty = true;
			}
			
			if(!m_exceptionNotification.Flag)
			{
				// Only the first dimension is searched, and GetValue(i) is called with one index; on a
				// two-dimensional array that read fails, and the error is reported.
				int rows = m_InputArray.GetLength(0);	

				try
				{					
					// When StartIndex is past the row count, the loop is skipped and the result is
					// not found. A negative StartIndex makes GetValue throw, and the outer catch
					// reports that exception.
					if(m_StartIndex<=rows)
					{
						Type typeSearch;

						for(int i = m_StartIndex;i < rows; i++)
						{
							object inputValue = m_InputArray.GetValue(i);
							// A null element matches no search value and is skipped.
							if(inputValue == null)
								continue;
							typeSearch = inputValue.GetType();

							try
							{
								// The search value is converted to each element's type before
								// Equals. For example, int 3 becomes the string "3" for a string
								// element and matches it. A failed conversion flags "Invalid data
								// type." and ends the search.
								object searchValue = Convert.ChangeType(m_SearchValue,typeSearch);

								if(inputValue.Equals(searchValue))
								{
									m_Index = i;
									m_valueFound = true;
									break;
								}
							}
							catch
							{
								m_exceptionNotification.Exception = new TalroRixException("Invalid data type.",ControlName,"SearchValue");
								break;
							}
						}
					}
					
					m_notFound = !m_valueFound;

					// Index is not changed when nothing is found, so StartIndex becomes the
					// earlier Index plus one. For example, a match at 4 makes the next run start
					// at 5.
					if(m_autoIncrement)
						m_StartIndex = m_Index + 1;
				}
				catch(Exception ex)
				{
					m_exceptionNotification.Exception = ex;
				}
			}

			if(m_exceptionNotification.Flag)
			{
				m_status = m_exceptionNotification.Exception.Message;
				ReportError(m_exceptionNotification.Exception);

				BadProperty = false; //Done so that the error isnt raised a second time,if the user chooses to delete the exception item from the error list
			
			}
		}

		protected override void GenerateDataEvents()
		{
			if(m_status == "No Errors") //Everythign went OK
			{
				if(m_valueFound) RaiseEvent(DataReady, RunStyle.Normal);
				else RaiseEvent(NotFoundReady, 2);
			}
		}
		#endregion

        #region Properties Public, Protected and private

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		public System.Object InputArray 
		{
			get 
			{
				return m_InputArray;
			}
			set 
			{
				
				if(!BadProperty)
					m_exceptionNotification.Clear();
				
				try
				{
					// This is a reference comparison: assigning any other array object restores
					// the saved StartIndex, even if its contents are equal.
					if(value != m_InputArray)
						m_StartIndex = m_saveIndex;

					if(value != null)
					{
						Type typArray = value.GetType();

						if (!typArray.IsArray)
						{
							m_exceptionNotification.Exception = new TalroRixException("InputArray property does not contain an array.",ControlName,"InputArray");
							BadProperty = true;
						}
						else if(typArray.GetArrayRank() > 2)
						{
							m_exceptionNotification.Exception = new TalroRixException("InputArray property contains an array that has more than two dimensions.",ControlName,"InputArray");
							BadProperty = true;
						}
						else
						{
							m_InputArray = value as Array;
						}
					}
					else
					{		
						// A null value is flagged, and m_InputArray keeps its previous array.
						m_exceptionNotification.Exception = new TalroRixException("InputArray is null",ControlName,"InputArray");
						BadProperty = true;
					}
				}
				catch(Exception ex)
				{

				}
				
				base.PropertySet("InputArray");
			}

		}

		[Description("Input array starting index")]
		public int StartIndex 
		{
			get 
			{
				return m_StartIndex;
			}
			set 
			{
				m_StartIndex = value;
				m_saveIndex =m_StartIndex;
				base.PropertySet("StartIndex");
			}

		}

		[System.ComponentModel.TypeConverter(typeof(NumericInputConverter))]
		[Description("Value to find in the InputArray")]
		public System.Object SearchValue
		{
			get 
			{ 
				return m_SearchValue;
			}
			set 
			{
				if(!BadProperty)
					m_exceptionNotification.Clear();

				// object.Equals compares values, so assigning an equal search value again keeps
				// StartIndex where auto-increment left it.
				if(!object.Equals(value, m_SearchValue))
					m_StartIndex = m_saveIndex;

				if(value != null)
				{
					Type type = value.GetType();

					if (type.IsArray)
					{
						m_exceptionNotification.Exception = new TalroRixException("SearchValue property contains an array.",ControlName,"SearchValue");
						BadProperty = true;
					}
					else
					{
						m_SearchValue = value;										
					}
				}

				base.PropertySet("SearchValue");
			}
		}

		[Browsable(true)]
		[Description("Indicates whether the StartIndex will automatically increment.")]
		public bool AutoIncrement
		{
			get {return m_autoIncrement;}
			set {m_autoIncrement = value;}
		}
        
		[Browsable(false)]
		public int Index
		{
			get 
			{
                return m_Index;  
			}
			set {m_Index = value;}
		}

		[Browsable(false)]
		public bool NotFound
		{
			get 
			{
				return m_notFound;
			}
			set {m_notFound = value;}
		}

        #endregion    
	}
}
