using System.ComponentModel;

namespace TalroRix.ADSI
{
	/// <summary>
	/// Declares a collection of PropertyStructs
	/// </summary>
	[TypeConverter(typeof(CollectionConverter))]
	public class PropertyList : System.Collections.CollectionBase
	{
		/// <summary>
		/// Adds a PropertyStruct to the List
		/// </summary>
		public void Add(PropertyStruct Property)
		{
			List.Add(Property);
		}

		/// <summary>
		/// Removes the property at index
		/// </summary>
		public void Remove(int index)
		{
			// Indexes outside 0 to Count-1 are ignored instead of throwing.
			if (index < Count &&index >= 0)
				List.RemoveAt(index);
		}

		/// <summary>
		/// Gets the property as index
		/// </summary>
		public PropertyStruct Item(int Index)
		{
			return (PropertyStruct) List[Index];
		}
	}
}
