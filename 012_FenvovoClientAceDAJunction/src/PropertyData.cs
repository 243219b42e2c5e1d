/*
 * Pairs a property name with its reflected PropertyInfo. Instances display as the name, are equal
 * only when both the name and the PropertyInfo match, and sort by name alone.
 */
using System;
using System.Reflection;

namespace Fenvovo.ClientAce.DA_Junction
{
	//-------------------------------------------------
	// CLASS FOR HOLDING INFORMATION ABOUT A SINGLE PROPERTY
	//-------------------------------------------------
	class PropertyData : IComparable
	{
		private string m_PropertyName = String.Empty;
		public string PropertyName
		{
			get{return m_PropertyName;}
			set{m_PropertyName = value;}
		}
		private PropertyInfo m_PropertyInfo = null;
		public PropertyInfo PropertyInfo
		{
			get{return m_PropertyInfo;}
			set{m_PropertyInfo = value;}
		}
		public PropertyData()
		{
		}
		public override string ToString()
		{
			return PropertyName;
		}
		public override bool Equals(object obj)
		{
			PropertyData pd = obj as PropertyData;
			if (pd != null && this.PropertyName == pd.PropertyName && this.PropertyInfo == pd.PropertyInfo)
				return true;
			return false;
		}//Equals()
		
		public override int GetHashCode()
		{
			return base.GetHashCode();
		}//GetHashCode()
		
		public int CompareTo(object obj)
		{
			PropertyData pd = obj as PropertyData;
			if (pd != null)
				return this.PropertyName.CompareTo(pd.PropertyName);
			// Names are ordered by string.CompareTo, which is culture-sensitive; against any other
			// object, null included, this instance comes first.
			return -1; // PropertyData is always less then a non PropertyData
		}//CompareTo()
	}
}
