using System.Collections;
using System.Collections.Generic;
using Torlatix.WelleLia.WebStations.TaskView;
using Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi;

namespace Torlatix.WelleLia.WebStations.Verification
{
    /// <summary>
    /// Represents a whole section hierarchy.
    /// </summary>
    public class TemplateSection : TemplateGroup
    {
        private bool isInvoice;

        /// <summary>
        /// Initializes a new instance of the <see cref="TemplateSection"/> class.
        /// </summary>
        /// <param name="id">Field identifiers.</param>
        /// <param name="name">Field name.</param>
        /// <param name="isRepetetive">A value indicating whether field is repetitive.</param>
        /// <param name="_isInvoice">A value indicating whether this is invoice section.</param>
        /// <param name="children">Child fields.</param>
        /// <param name="rules">Check rules.</param>
        public TemplateSection(int id, string name, bool isRepetetive, bool _isInvoice, IEnumerable<TemplateFieldBase> children, IEnumerable<DatabaseCheckRule> rules) :
            base(id, TemplateFieldType.Section, name, string.Empty, isRepetetive, false, false, true, 0, children, rules)
        {
            // A new section has no parent template; the owner has to assign DocumentTemplate after
            // building it.
            this.DocumentTemplate = null;

            this.isInvoice = _isInvoice;
        }

        /// <summary>
        /// Gets a value indicating whether this section is invoice section.
        /// </summary>
        public bool IsInvoice
        {
            get { return this.isInvoice; }
        }

        /// <summary>
        /// Gets or sets a parent template.
        /// </summary>
        public DocumentTemplate DocumentTemplate
        {
            get;
            set;
        }
    }
}
