using System;
using System.ComponentModel;
using System.Drawing;
using TalroRix.Arrays;

namespace TalroRix.Arrays 
{
	/// <summary>
	/// Summary description for InsertArrayBase.
	/// </summary>
	/// 
	
	
	[LicenseProvider(typeof(TalroRixLicenseProvider))]
	[ToolboxBitmap(typeof(InsertArray))]
	public class InsertArrayBase:Component
	{
		protected Array m_InputArray = null;
		protected int m_ArrayNumber = 0;

		protected bool m_ClearOnOutput = true;
		protected bool m_Overwrite = false;
		protected System.Object m_fillValue = null;
		protected System.Object m_OutputArray = null;
		protected Array m_TempArray = new Object[0];

		/// <summary>
		/// Every value written to InputArray is merged at once into m_TempArray; RunBlock only
		/// publishes that accumulated array as the output.
		/// </summary>
		public InsertArrayBase()
		{
			//Allow for checking of license key
			CheckLicense();
		}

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
				// A non-array value is wrapped as a one-element row, and null becomes a single row
				// holding one null element; an array of more than two dimensions is not merged.
				if(value != null)
				{
					Type typArray = value.GetType();

					if(typArray.IsArray && typArray.GetArrayRank() <= 2)
					{	
						m_InputArray = value as Array;
					}
					else if(!typArray.IsArray)
					{							
						m_InputArray = new Object[1]{value};
					}	
					else
						m_InputArray = null;
				}
				else 
				{
					m_InputArray = new Object[1];
				}

				if(m_InputArray != null)
				{
					int inputColumns;
					int inputRows;
					int tempColumns;
					int tempRows;
					int columns;
					int rows;
					int i,j;

					// A one-dimensional array is treated as a single row whose length is the
					// column count, so a 1-D input of length 3 counts as 1 row by 3 columns.
					if(m_InputArray.Rank == 1)
					{
						inputColumns = m_InputArray.GetLength(0);
						inputRows = 1;
					}
					else 
					{
						inputColumns = m_InputArray.GetLength(1);
						inputRows = m_InputArray.GetLength(0);
					}
					// A 2-D input of one row is taken as the 1-D row it holds, as the merge below reads one row.
					if(m_InputArray.Rank == 2 && inputRows == 1)
						m_InputArray = System.Linq.Enumerable.ToArray(System.Linq.Enumerable.Cast<object>(m_InputArray));


					// An empty one-dimensional accumulator counts as zero rows, so the first input
					// on a cleared component starts at row 0.
					if(m_TempArray.Rank == 1)
					{
						tempColumns = m_TempArray.GetLength(0);

						if(tempColumns == 0)
						{
							tempRows = 0;
						}
						else
						{
							tempRows = 1;
						}
					}
					else
					{
						tempRows = m_TempArray.GetLength(0);
						tempColumns = m_TempArray.GetLength(1);
					}

					// Insert mode is used unless Overwrite is set and the input fits inside the
					// existing rows; an overwrite that would run past the end falls back to
					// inserting.
					if(!m_Overwrite || (m_ArrayNumber+inputRows) > tempRows)
					{
						// --- Insert rows
						Array tempArray;
						//Decide what the size of the array will be
						columns = System.Math.Max(inputColumns,tempColumns);

						// When m_ArrayNumber lies past the existing rows, the gap rows are
						// created and filled with FillValue. Example: 2 existing rows,
						// m_ArrayNumber 5 and 1 input row give 6 rows.
						if((m_ArrayNumber == 0) || (m_ArrayNumber <= tempRows))
							rows = inputRows+tempRows;
						else
							rows = m_ArrayNumber+inputRows;
						
					
						// A single row is stored as a 1-D array, so every SetValue below must pick
						// the one- or two-index form from the row counts.
						if(rows==1)
							tempArray = new Object[columns];
						else
							tempArray = new Object[rows,columns];


                        // set temporary array
                        for (i = 0; i < rows; i++)
						{
							for(j=0; j < columns; j++)
							{
								//--- If index row is less than the row index to start at
								if(i < m_ArrayNumber)
								{
									//--- If index row is also less than the number of rows in the current temp array
									if(i < tempRows) 
									{
                                        //--- If index column is also less than the number of columns 
                                        //--- in the current temp array, fill the element with a copy of 
                                        //--- the same element in the current temp array
                                        if(j < tempColumns)
										{
											if(tempRows < 2 && rows < 2) 
                                                tempArray.SetValue(m_TempArray.GetValue(j),j);
											else if(tempRows < 2 && rows > 1)
                                                tempArray.SetValue(m_TempArray.GetValue(j),i,j);
											else
                                                tempArray.SetValue(m_TempArray.GetValue(i,j),i,j);
										}
                                        //--- If index column is NOT also less than the number of columns 
                                        //--- in the current temp array, fill the element with m_fillValue
										else
										{								
											if(rows < 2)
                                                tempArray.SetValue(m_fillValue,j);
											else
                                                tempArray.SetValue(m_fillValue,i,j);
										}
									}
                                    //--- If index row is not less than the number of rows in 
                                    //--- the current temp array, fill the elements  in the new 
                                    //--- "inserted" rows with m_fillValue
									else	
									{
										if(rows < 2)			
                                            tempArray.SetValue(m_fillValue,j);
										else
                                            tempArray.SetValue(m_fillValue,i,j);
									}
								}
								//--- If the index row is more than or equal to the index number of rows to 
                                //--- start to insert rows but the index is less than the row index 
                                //--- to start at with respect to the number of rows the user wants to "insert"
								else if(i < (m_ArrayNumber+inputRows))
								{ 
									if(j < inputColumns)
									{
										if(inputRows < 2 && rows < 2)
										   tempArray.SetValue(m_InputArray.GetValue(j),j);
										else if(inputRows < 2 && rows > 1)
                                           tempArray.SetValue(m_InputArray.GetValue(j),i,j);
										else
                                           tempArray.SetValue(m_InputArray.GetValue(i-m_ArrayNumber,j),i,j);
									}
									else 
									{
										if(rows < 2)
                                           tempArray.SetValue(m_fillValue,j);
										else
                                           tempArray.SetValue(m_fillValue,i,j);
									}	
								}
								else if(m_ArrayNumber < tempRows)
								{
									if(j < tempColumns)
									{
										if(tempRows < 2 && rows < 2)
										   tempArray.SetValue(m_TempArray.GetValue(j),j);
										else if(tempRows < 2 && rows > 1)
                                           tempArray.SetValue(m_TempArray.GetValue(j),i,j);
										else
                                           tempArray.SetValue(m_TempArray.GetValue(i-inputRows,j),i,j);
									}
									else
									{
										if(rows < 2)
                                           tempArray.SetValue(m_fillValue,j);
										else
                                           tempArray.SetValue(m_fillValue,i,j);
									}
								}
							}
						}

						m_TempArray = tempArray;
					}
					 
					else
					{
						// --- Overwrite rows

						Array tempArray;
						//Decide what the size of the array will be
						if (inputColumns > tempColumns)
						{
							columns = inputColumns;
						}
						else
						{
							columns = tempColumns;
						}

						// Overwrite keeps the row count unless the write position lies beyond the
						// existing rows.
						if(m_ArrayNumber <= tempRows)
							rows = tempRows;
						else
							rows = m_ArrayNumber+inputRows;
								
					
						if(rows == 1)
							tempArray = new Object[columns];
						else
							tempArray = new Object[rows,columns];

						 for (i = 0; i < tempRows; i++)
						{
							for(j=0; j < columns; j++)
							{
								//--- If index column is less than the number of columns 
                                //--- in the current temp array, fill the element with a copy of 
                                //--- the same element in the current temp array
								if(j < tempColumns)
								{
									if(tempRows < 2 && rows < 2) 
                                           tempArray.SetValue(m_TempArray.GetValue(j),j);
									else if(tempRows < 2 && rows > 1)
                                           tempArray.SetValue(m_TempArray.GetValue(j),i,j);
									else
                                           tempArray.SetValue(m_TempArray.GetValue(i,j),i,j);
								}
                                //--- If index column is NOT less than the number of columns 
                                //--- in the current temp array, fill the element with m_fillValue
								else
								{								
									if(rows < 2)
                                           tempArray.SetValue(m_fillValue,j);
									else
                                           tempArray.SetValue(m_fillValue,i,j);
								}
							}
						}

						// Input rows replace the rows starting at m_ArrayNumber; the existing
						// rows were copied first so rows outside that window survive.
						for(i=0; i < inputRows; i++)
						{
							for(j=0; j < columns; j++)
							{
								//--- If the index column is less than the number of columns
                                //--- in the input array
								if(j < inputColumns)
								{
									//--- If the index column is less than the number of columns
                                    //--- in the input array and < than the number of rows in the
                                    //--- exisiting array,
								if(inputRows < 2 && rows < 2)
										   tempArray.SetValue(m_InputArray.GetValue(j),j);
									else if(inputRows < 2 && rows > 1)
                                           tempArray.SetValue(m_InputArray.GetValue(j),m_ArrayNumber+i,j);
									else
                                           //--- set the the temporay array to the value of 
										   //--- the input array
                                           tempArray.SetValue(m_InputArray.GetValue(i,j),m_ArrayNumber+i,j);
								}

								//--- If the index column is NOT less than the number of columns
								//--- in the input array set the temporay array to the value of m_fillValue
								else											
								{
									if(rows < 2)
                                           tempArray.SetValue(m_fillValue,j);
									else
                                           tempArray.SetValue(m_fillValue,m_ArrayNumber+i,j);
								}
							}
						}

						m_TempArray = tempArray;    
					}
				}
			
				// Notifies the base class that InputArray was set.
				base.PropertySet("InputArray");
			}
		}
		
		[Description("The value that is used to fill subsequent rows in the output array when the number of rows differs between the existing array and the input array.")]
		[TypeConverter(typeof(SimpleObjectConverter))]
		public System.Object FillValue 
		{
			get 
			{
				return m_fillValue;
			}
			set 
			{
				m_fillValue = value;
			}
		}


		public bool ClearOnOutput 
		{
			get 
			{
				return m_ClearOnOutput;
			}
			set 
			{
				m_ClearOnOutput = value;
			}

		}

		[Browsable(false)]
		public System.Object ClearArray 
		{
			// Setting any value clears both the output and the accumulator and raises DataReady,
			// so listeners see an empty result.
			set 
			{
				m_OutputArray = null;
				m_TempArray = new Object[0];
                RaiseEvent(DataReady, RunStyle.Normal);
			}
		}

		[Browsable(false)]
		public System.Object OutputArray 
		{
			get 
			{
				return m_OutputArray;
			}
		}

		#endregion

		#region RunBlock

		protected override void RunBlock()
		{
			m_status = "No Errors";
			// The output refers to the same array as the accumulator; it is not copied here.
			m_OutputArray = m_TempArray;
		}
		
		#endregion

		#region DataReady

		public event System.EventHandler DataReady;

		protected override void GenerateDataEvents()
		{

			if(m_status == "No Errors") //Everythign went OK
				RaiseEvent(DataReady, RunStyle.Normal);

			// With ClearOnOutput, each run starts a fresh accumulation after DataReady has fired.
			if(m_ClearOnOutput)
			{
				m_InputArray = null;		
				m_TempArray = new Object[0];
			}
		
		}
		
		#endregion


	}
}
