using System.Windows.Controls;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using Torlatix.WelleLia.WebStations.TaskView;
using Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi;
using System.Windows;
using Torlatix.WelleLia.WebStations.Verification.Resources;

namespace Torlatix.WelleLia.WebStations.Verification
{
  #region TemplatePictureField
    /// <summary>
    /// Represents a template for <see cref="DocumentPictureField"/>.
    /// </summary>
    public class TemplatePictureField : TemplateFieldBase
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="TemplatePictureField"/> class.
        /// </summary>
        /// <param name="id">Field identifiers.</param>
        /// <param name="name">Field name.</param>
        /// <param name="caption">Field caption.</param>
        /// <param name="isRepetetive">A value indicating whether field is repetitive.</param>
        /// <param name="isReadOnly">A value indicating whether field is read-only.</param>
        /// <param name="isVisible">A value indicating whether field is visible.</param>
        /// <param name="isSummary">A value indicating whether is included in text summary.</param>
        /// <param name="maxRegionsCount">The maximum number of regions.</param>
        public TemplatePictureField(int id, string name, string caption,
                                    bool isRepetetive, bool isReadOnly, bool isVisible, bool isSummary, int maxRegionsCount)
            : base(id, TemplateFieldType.Picture, name, caption, isRepetetive,
                   isReadOnly, isVisible, isSummary, maxRegionsCount, new TemplateFieldRuleSettings(false, false, false, false))
        {
        }
    }
    #endregion
}
