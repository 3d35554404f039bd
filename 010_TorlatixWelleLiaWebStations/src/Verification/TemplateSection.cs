/*
 * A template group of the Section type that carries an invoice flag and a reference to its
 * DocumentTemplate, which starts null and is assigned later through its setter.
 */
using System;
using System.Collections.Generic;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public class TemplateSection : TemplateGroup
	{
		private bool isInvoice;

		public TemplateSection(int id, string name, bool isRepetetive,
			bool _isInvoice,
			IEnumerable<TemplateFieldBase> children,
			IEnumerable<DatabaseCheckRule> rules)
			: base(id, TemplateFieldType.Section, name, String.Empty, isRepetetive, false, false, true, 0, children, rules)
		{
			DocumentTemplate = null;
			isInvoice = _isInvoice;
		}

		public bool IsInvoice
		{
			get { return isInvoice; }
		}

		public DocumentTemplate DocumentTemplate { get; set; }
	}
}
