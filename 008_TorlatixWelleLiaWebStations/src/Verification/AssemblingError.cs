using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Linq;

namespace Torlatix.WelleLia.WebStations.Verification
{
	/// <summary>
	/// Represents an error occured on the server while data assembling.
	/// </summary>
	public class AssemblingError
	{
		private AssemblingErrorType _type;
		private string _description;
		private int _weight;
		private int _position;
		private string _sectionName;
		private DocumentFieldPath[] _errorFieldPaths;
		private XElement _errorElement;

		/// <summary>
		/// Initializes a new instance of the AssemblingError class, making sure that 
		/// the parameters are correct.
		/// </summary>
		/// <param name="type">AssemblingErrorType</param>
		/// <param name="description">Error description</param>
		/// <param name="weight">Error weight</param>
		/// <param name="position">Error position</param>
		/// <param name="sectionName">Rule part name</param>
		/// <param name="errorFieldPaths">Error fields</param>
		/// <param name="errorElement">Error element</param>
		public AssemblingError(AssemblingErrorType type, string description, int weight, int position, string sectionName,
			IEnumerable<DocumentFieldPath> errorFieldPaths, XElement errorElement)
		{
			// Only the description, section name, field paths and element are checked for null;
			// type, weight and position are stored unchecked.
			_type = type;
			Assertions.ArgumentNotNull(description != null);
			_description = description;
			_weight = weight;
			_position = position;
			Assertions.ArgumentNotNull(sectionName != null);
			_sectionName = sectionName;
			Assertions.ArgumentNotNull(errorFieldPaths != null);
			// The paths are copied into an array once, so a lazy sequence is read a single time.
			_errorFieldPaths = errorFieldPaths.ToArray();
			Assertions.ArgumentNotNull(errorElement != null);
			_errorElement = errorElement;
		}

		/// <summary>
		/// Gets the error type
		/// </summary>
		public AssemblingErrorType Type { get { return _type; } }

		/// <summary>
		/// Gets the error description
		/// </summary>
		public string Description { get { return _description; } }

		/// <summary>
		/// Gets the error position
		/// </summary>
		public int Position { get { return _position; } }

		/// <summary>
		/// Gets the error weight
		/// </summary>
		public int Weight { get { return _weight; } }

		/// <summary>
		/// Gets the rule part name
		/// </summary>
		public string SectionName { get { return _sectionName; } }

		/// <summary>
		/// Gets a document error fields list
		/// </summary>
		public IList<DocumentFieldPath> ErrorFieldPaths { get { return Array.AsReadOnly(_errorFieldPaths); } }

		/// <summary>
		/// Gets an error xml element
		/// </summary>
		public XElement ErrorElement { get { return _errorElement; } }
	};
}
