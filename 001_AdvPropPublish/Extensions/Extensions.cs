/*
 * Maps enum values to their DescriptionAttribute text and back, using reflection. The reverse
 * lookups scan every value of the passed constant's enum type, so that constant only supplies the
 * type.
 */
using System;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using System.Reflection;

namespace AdvPropPublish
{
	sealed class ExtensionsEnum
	{
		//http://stackoverflow.com/questions/17775537/get-the-properties-name-that-includes-attribute
		internal static string GetEnumDescription(Enum EnumConstant)
		{
			var fi = EnumConstant.GetType().GetField(EnumConstant.ToString());

			var attributes = (System.ComponentModel.DescriptionAttribute[])fi.GetCustomAttributes(typeof(System.ComponentModel.DescriptionAttribute), false);

			// Without the attribute, the constant's own name is returned, so an undescribed value
			// matches by its name.
			return (attributes.Length > 0) ? attributes[0].Description : EnumConstant.ToString();
		}

		internal static object GetByEnumDescription(Enum EnumConstant, string Descr)
		{
			var result = Enum.GetValues(EnumConstant.GetType());
			for(int x = 0; x < result.Length; x++)
			{
				// The comparison is case-sensitive, and the first value in GetValues order wins;
				// null means no match.
				if(string.Compare(GetEnumDescription((Enum)result.GetValue(x)), Descr, false) == 0)
				{
					return result.GetValue(x);
				}
			}
			return null;
		}

		internal static bool HasEnumDescription(Enum EnumConstant, string Descr)
		{
			var result = Enum.GetValues(EnumConstant.GetType());
			for(int x = 0; x < result.Length; x++)
			{
				if(string.Compare(GetEnumDescription((Enum)result.GetValue(x)), Descr, false) == 0)
				{
					return true;
				}
			}
			return false;
		}
	}

}
