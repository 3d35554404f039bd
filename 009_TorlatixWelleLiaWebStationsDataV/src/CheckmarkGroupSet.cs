/*
 * Holds a description and a FieldVerificationMode, both fixed at construction, plus a list of
 * CheckmarkGroupObject entries that starts empty.
 */
using System.Collections.Generic;

namespace Torlatix.WelleLia.WebStations.DataVerification
{
    public class CheckmarkGroupSet
    {
        private string _description;
        private FieldVerificationMode _verificationMode;
        private List<CheckmarkGroupObject> _checkmarkGroups = new List<CheckmarkGroupObject>();

        public CheckmarkGroupSet(string description, FieldVerificationMode verificationMode)
        {
            Assertions.ArgumentNotNull(description != null);
            _description = description;
            _verificationMode = verificationMode;
        }

        public string Description
        {
            get
            {
                return _description;
            }
        }

        public FieldVerificationMode VerificationMode
        {
            get
            {
                return _verificationMode;
            }
        }

        /// <summary>
        /// Returns the stored list itself, so callers fill or change the set by adding to or
        /// removing from this list. There is no setter.
        /// </summary>
        public List<CheckmarkGroupObject> CheckmarkGroups
        {
            get
            {
                return _checkmarkGroups;
            }
        }
    }
}
