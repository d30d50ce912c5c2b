/*
 * Makes the designer's collection editor add PropertyStruct items, creating each one itself
 * because PropertyStruct has no parameterless constructor; any other item type is left to the base
 * editor.
 */
using System;

namespace TalroRix.ADSI
{
	/// <summary>
	/// Collection editor class for PropertyStruct
	/// </summary>
	public class PropertyArrayEditor : System.ComponentModel.Design.CollectionEditor
	{
		public PropertyArrayEditor(Type type) : base(type) {}

		protected override Type CreateCollectionItemType()
		{
			return typeof(PropertyStruct);
		}

		protected override object CreateInstance(Type itemType)
		{
			object obj = null;			
			if(itemType.Equals(typeof(PropertyStruct)))
			{
				// A new item starts with empty name and value, and ShowInPropertyPage false.
				obj = new PropertyStruct("", "");			
			}		
			else		
			{			
				obj = base.CreateInstance(itemType);		
			}
			return obj;
		}

	}
}
