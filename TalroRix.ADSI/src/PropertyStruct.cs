using System.ComponentModel;

namespace TalroRix.ADSI
{
	/// <summary>
	/// Declares a PropertyStruct
	/// </summary>
	[TypeConverter(typeof(PropertyStructTypeConverter))]
	public class PropertyStruct
	{
		/// <summary>
		/// The name of the property
		/// </summary>
		private string m_strName;

		/// <summary>
		/// The value of the property
		/// </summary>
		private object m_Value;
		
		/// <summary>
		/// If true, the property will be shown in the property pages
		/// </summary>
		private bool m_ShowInPropertyPage = false;

		/// <summary>
		/// Constructs a PropertyStruct with name and value.
		/// </summary>
		public PropertyStruct(string Name, object Value)
		{
			m_strName = Name;
			m_Value = Value;
		}

		/// <summary>
		/// Constructs a PropertyStruct with name and value.
		/// </summary>
		public PropertyStruct(string Name, object Value, bool ShowInPropertyPage)
		{
			m_strName = Name;
			m_Value = Value;
			m_ShowInPropertyPage = ShowInPropertyPage;
		}

		/// <summary>
		/// Gets/Sets the property name.
		/// </summary>
		public string Name
		{
			get {return m_strName;}
			set {m_strName = value;}
		}

		/// <summary>
		/// Gets/Sets the property value.
		/// </summary>
		[TypeConverter(typeof(SimpleObjectConverter))]
		public object Value
		{
			get {return m_Value;}
			set {m_Value = value;}
		}

		/// <summary>
		/// Gets/Sets whether to show this property in the property page.
		/// </summary>
		public bool ShowInPropertyPage
		{
			get {return m_ShowInPropertyPage;}
			set {m_ShowInPropertyPage = value;}
		}
	}
}
