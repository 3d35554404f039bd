/*
 * Holds the details of one assembling error: its type, description, weight, position, section
 * name, the document field paths involved and the XML element it refers to. Everything is set once
 * in the constructor and exposed through read-only properties.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Linq;

namespace Torlatix.WelleLia.WebStations.Verification
{
	// An assembling error
	public class AssemblingError
	{
		private AssemblingErrorType _type;
		public AssemblingErrorType Type
		{
			get { return this._type; }
		}
		private string _description;
		public string Description
		{
			get { return this._description; }
		}
		private int _position;
		public int Position
		{
			get { return this._position; }
		}
		private int _weight;
		public int Weight
		{
			get { return this._weight; }
		}
		private string _sectionName;
		public string SectionName
		{
			get { return _sectionName; }
		}
		private DocumentFieldPath[] _errorFieldPaths;
		public IList<DocumentFieldPath> ErrorFieldPaths
		{
			// Wraps the private array in a read-only list, so callers can read the paths but
			// cannot add, remove or replace entries through this property.
			get { return Array.AsReadOnly(_errorFieldPaths); }
		}
		private XElement _errorElement;
		public XElement ErrorElement
		{
			get { return _errorElement; }
		}
		public AssemblingError(AssemblingErrorType type, string description, int weight, 
			int position, string sectionName, IEnumerable<DocumentFieldPath> errorFieldPaths, XElement errorElement)
		{
			this._type = type;
			// The reference-type arguments must be non-null; type, weight and position are stored
			// without any check.
			Assertions.ArgumentNotNull(description != null);
			this._description = description;
			this._weight = weight;
			this._position = position;
			Assertions.ArgumentNotNull(sectionName != null);
			this._sectionName = sectionName;
			Assertions.ArgumentNotNull(errorFieldPaths != null);
			// ToArray copies the sequence at construction, so later changes to the caller's
			// collection do not change the stored paths.
			this._errorFieldPaths = errorFieldPaths.ToArray();
			Assertions.ArgumentNotNull(errorElement != null);
			this._errorElement = errorElement;
		}
	}
}
