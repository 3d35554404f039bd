namespace Torlatix.WelleLia.WebStations.Verification.Resources {
    /// <summary>
    ///   A strongly-typed resource class, for looking up localized strings, etc.
    /// </summary>
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")]
    internal class RuleErrorStrings {
        
        private static global::System.Resources.ResourceManager resourceMan;
        
        private static global::System.Globalization.CultureInfo resourceCulture;
        
        internal RuleErrorStrings() {
        }
        
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (object.ReferenceEquals(resourceMan, null)) {
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("Torlatix.WelleLia.WebStations.Verification.Resources.RuleErrorStrings", typeof(RuleErrorStrings).Assembly);
                    resourceMan = temp;
                }
                return resourceMan;
            }
        }
        
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Globalization.CultureInfo Culture {
            get {
                return resourceCulture;
            }
            set {
                resourceCulture = value;
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to The date is earlier than {0}..
        /// </summary>
        internal static string EarlierThanMinValue {
            get {
                return ResourceManager.GetString("EarlierThanMinValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to The field cannot be empty..
        /// </summary>
        internal static string FieldCannotBeEmpty {
            get {
                return ResourceManager.GetString("FieldCannotBeEmpty", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to The value is greater than {0}..
        /// </summary>
        internal static string GreaterThanMaxValue {
            get {
                return ResourceManager.GetString("GreaterThanMaxValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to The value is not a valid amount..
        /// </summary>
        internal static string InvalidCurrency {
            get {
                return ResourceManager.GetString("InvalidCurrency", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to The value is not a valid date..
        /// </summary>
        internal static string InvalidDateTime {
            get {
                return ResourceManager.GetString("InvalidDateTime", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to The value is not a valid number..
        /// </summary>
        internal static string InvalidDoubleNumber {
            get {
                return ResourceManager.GetString("InvalidDoubleNumber", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to The value is not a valid integer..
        /// </summary>
        internal static string InvalidIntNumber {
            get {
                return ResourceManager.GetString("InvalidIntNumber", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to The date is later than {0}..
        /// </summary>
        internal static string LaterThanMaxValue {
            get {
                return ResourceManager.GetString("LaterThanMaxValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to The value is less than {0}..
        /// </summary>
        internal static string LessThanMinValue {
            get {
                return ResourceManager.GetString("LessThanMinValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to The text is longer than {0} characters..
        /// </summary>
        internal static string MaxTextLengthExceeded {
            get {
                return ResourceManager.GetString("MaxTextLengthExceeded", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Only one item may be selected..
        /// </summary>
        internal static string MultipleSelectionProhibited {
            get {
                return ResourceManager.GetString("MultipleSelectionProhibited", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to The field was changed: the rule will be checked again by the server..
        /// </summary>
        internal static string NeedRecheck {
            get {
                return ResourceManager.GetString("NeedRecheck", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Select one item..
        /// </summary>
        internal static string SelectOneCheckmark {
            get {
                return ResourceManager.GetString("SelectOneCheckmark", resourceCulture);
            }
        }
    }
}
