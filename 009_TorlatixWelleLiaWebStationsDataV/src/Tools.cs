/*
 * Static helpers for the verification UI. They cover Shift+wheel horizontal scrolling, flattening
 * an exception chain into one text report, and parsing "[left, top, right, bottom]" strings into
 * Rect. They also convert between VerificationObjectState or FieldVerificationMode and the string
 * values defined in TaskXmlSchema. String matching uses the NoCaseEquals extension, an ordinal
 * case-insensitive comparison.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi;
using Torlatix.WelleLia.WebStations.DataVerification.Resources;
namespace Torlatix.WelleLia.WebStations.DataVerification {
    /// <summary>
    /// Tools
    /// </summary>
    public static class Tools {

        /// <summary>
        /// Scrolls the verification field horizontally when Shift is held
        /// </summary>
        /// <param name="scrollViewer">ScrollViewer to scroll</param>
        /// <param name="arguments">MouseWheelEvent</param>
        public static void MouseWheelScrolling(ScrollViewer scrollViewer, MouseWheelEventArgs arguments) {
            Assertions.ArgumentNotNull(scrollViewer != null);
            // Only acts while Shift is held. Without Shift, nothing is changed here and the
            // ScrollViewer keeps its usual wheel handling.
            if ((Keyboard.Modifiers & ModifierKeys.Shift) == ModifierKeys.Shift) {
                // The wheel delta is subtracted from the horizontal offset. A positive delta of
                // 120 from an offset of 300 moves to 180, which scrolls left.
                scrollViewer.ScrollToHorizontalOffset(scrollViewer.HorizontalOffset - arguments.Delta);
                scrollViewer.ScrollToVerticalOffset(scrollViewer.VerticalOffset - 0.001);
            }
        }

        /// <summary>
        /// Walks from the outermost exception through each InnerException. It appends a block with
        /// message, type name and stack trace for each, so the outermost error comes first. A null
        /// error gives an empty string.
        /// </summary>
        public static string GetFullErrorDescription(Exception error) {
            string fullErrorDescription = "";
            Exception exceptionToHandle = error;
            while (exceptionToHandle != null) {
                fullErrorDescription += StringRes.Exception + Environment.NewLine +
                    StringRes.ExceptionMessage + exceptionToHandle.Message + Environment.NewLine +
                    StringRes.ExceptionType + exceptionToHandle.GetType().Name + Environment.NewLine +
                    StringRes.ExceptionStackTrace + Environment.NewLine + exceptionToHandle.StackTrace + Environment.NewLine;
                exceptionToHandle = exceptionToHandle.InnerException;
            }
            return fullErrorDescription;
        }

        /// <summary>
        /// Converts a string in the format "[left, top, right, bottom]" to Rect(left, top, right-left, bottom-top) structure
        /// </summary>
        public static Rect ParseRectangle(string rectangleString) {
            // Trim removes only leading and trailing brackets. Splitting on both comma and space,
            // with empty entries removed, accepts "[10, 20, 110, 70]" as well as "10,20,110,70".
            rectangleString = rectangleString.Trim(new char[] { '[', ']' });
            string[] components = rectangleString.Split(new char[] { ',', ' ' }, StringSplitOptions.RemoveEmptyEntries);
            // Exactly four numbers are required. Each must be an integer, so "10.5" makes
            // int.Parse throw.
            Assertions.ArgumentValid(components.Length == 4);
            int left = int.Parse(components[0]);
            int top = int.Parse(components[1]);
            int right = int.Parse(components[2]);
            int bottom = int.Parse(components[3]);
            // Width and height come from the opposite corners. "[10, 20, 110, 70]" becomes
            // Rect(10, 20, 100, 50). If right < left or bottom < top, the width or height is
            // negative and the Rect constructor throws.
            return new Rect(left, top, right - left, bottom - top);
        }

        /// <summary>
        /// Converts VerificationObjectState to its string form
        /// </summary>
        public static string ConvertStateToString(VerificationObjectState state) {
            // Maps each state to its TaskXmlSchema value. ConvertStringToState is the inverse. An
            // unlisted state is reported through Assertions.ArgumentValid, and an empty string is
            // returned.
            switch (state) {
                case VerificationObjectState.Confirmed:
                    return TaskXmlSchema.ConfirmedStateValue;
                case VerificationObjectState.Corrected:
                    return TaskXmlSchema.CorrectedStateValue;
                case VerificationObjectState.Deleted:
                    return TaskXmlSchema.DeletedStateValue;
                case VerificationObjectState.Initial:
                    return TaskXmlSchema.InitialStateValue;
                case VerificationObjectState.Postponed:
                    return TaskXmlSchema.PostponedStateValue;
                default:
                    Assertions.ArgumentValid(false);
                    return string.Empty;
            }
        }

        /// <summary>
        /// Converts a string to the corresponding VerificationObjectState
        /// </summary>
        public static VerificationObjectState ConvertStringToState(string stateString) {
            // Matching ignores case, so "CONFIRMED" and "confirmed" are the same if the schema
            // value is either. A null stateString throws here, because NoCaseEquals calls Equals
            // on its first argument.
            if (stateString.NoCaseEquals(TaskXmlSchema.ConfirmedStateValue)) {
                return VerificationObjectState.Confirmed;
            }
            if (stateString.NoCaseEquals(TaskXmlSchema.CorrectedStateValue)) {
                return VerificationObjectState.Corrected;
            }
            if (stateString.NoCaseEquals(TaskXmlSchema.DeletedStateValue)) {
                return VerificationObjectState.Deleted;
            }
            if (stateString.NoCaseEquals(TaskXmlSchema.InitialStateValue)) {
                return VerificationObjectState.Initial;
            }
            if (stateString.NoCaseEquals(TaskXmlSchema.PostponedStateValue)) {
                return VerificationObjectState.Postponed;
            }
            // No schema value matched. After the assertion, Initial is returned as the result.
            Assertions.ArgumentValid(false);
            return VerificationObjectState.Initial;
        }

        /// <summary>
        /// Converts a string to the corresponding field verification mode
        /// </summary>
        public static FieldVerificationMode ConvertStringToVerificationMode(string modeString) {
            // Same matching rules as ConvertStringToState. An unknown mode falls through to the
            // assertion and VerifyNever.
            if (modeString.NoCaseEquals(TaskXmlSchema.VerifyUncertainValue)) {
                return FieldVerificationMode.VerifyUncertain;
            }
            if (modeString.NoCaseEquals(TaskXmlSchema.VerifyAlwaysValue)) {
                return FieldVerificationMode.VerifyAlways;
            }
            if (modeString.NoCaseEquals(TaskXmlSchema.VerifyNeverValue)) {
                return FieldVerificationMode.VerifyNever;
            }
            Assertions.ArgumentValid(false);
            return FieldVerificationMode.VerifyNever;
        }
    }

    /// <summary>
    /// Some code readability extensions
    /// </summary>
    public static class StringExtensions {
        /// <summary>
        /// Ordinal ignore-case comparison that does not depend on the current culture. A null
        /// second argument gives false, and a null first argument throws.
        /// </summary>
        public static bool NoCaseEquals(this string string1, string string2) {
            return string1.Equals(string2, StringComparison.OrdinalIgnoreCase);
        }
    }
}
