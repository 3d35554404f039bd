namespace Torlatix.WelleLia.WebStations.Verification
{
	/// <summary>
	/// Member order gives each kind its numeric value, Checkmark being 0, so reordering or
	/// inserting changes the value of every kind that follows.
	/// </summary>
	public enum TemplateFieldType
	{
		/// <summary>
		/// Simple checkmaker
		/// </summary>
		Checkmark,

		/// <summary>
		/// Atrribute of the document field of this type is always "CheckmarkGroup"
		/// </summary>
		CheckmarkGroup,

		/// <summary>
		/// Simple text
		/// </summary>
		Text,

		/// <summary>
		/// Numerical value
		/// </summary>
		Numeric,

		/// <summary>
		/// Currency amount
		/// </summary>
		Currency,

		/// <summary>
		/// Date, time or both
		/// </summary>
		DateTime,

		/// <summary>
		/// Image fragment
		/// </summary>
		Picture,

		/// <summary>
		/// Set of fields that may occur many times in a document
		/// </summary>
		InstanceGroup,

		/// <summary>
		/// Usual group of fields
		/// </summary>
		Group,

		/// <summary>
		/// Table
		/// </summary>
		Table,

		/// <summary>
		/// Attribute of the document field of this type is always "Section"
		/// </summary>
		Section
	}
}
