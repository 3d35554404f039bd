/*
 * Shared layout sizes, stored symbol values, settings keys and timer intervals for the data
 * verification screens, plus one helper that turns a symbol-size choice into pixels.
 * GroupVerificationCell builds its grid from SymbolBitmapSize, SymbolSpacingSize and the two
 * border thicknesses. It also compares corrected values against the symbol strings defined here.
 */
using System;
using Torlatix.WelleLia.WebStations.DataVerification.Resources;

namespace Torlatix.WelleLia.WebStations.DataVerification
{
    public static class Constants
    {
        #region Constants

        /// <summary>
        /// Pixel side of a symbol image. One grid step is this plus SymbolSpacingSize, so 50 + 20 =
        /// 70 pixels between cell origins.
        /// </summary>
        public const int SymbolBitmapSize = 50;
        public const int SymbolSpacingSize = 20;
        public const int SymbolStateBorderThickness = 4;
        public const int SymbolFocusBorderThickness = 6;

        /// <summary>
        /// These four strings are stored in CorrectedSymbolValue. "deleted", "true" and "false" are
        /// matched in GroupVerificationCell.getValueImageUri, so changing one changes which cells
        /// show an image overlay.
        /// </summary>
        public const String PostponedSymbol = "?";
        public const String DeletedSymbol = "deleted";
        public const String CheckedSymbol = "true";
        public const String UncheckedSymbol = "false";

        public const int HorizontalFieldOnPageOffset = 50;
        public const int VerticalFieldOnPageOffset = 20;
    
        // Settings info
        public const string ActionKey = "action";
        public const string SaveStatValue = "saveStat";             // Сохранять статистику
        public const string CancelTaskValue = "cancelTask";         // Отменить выполнение задачи
        public const string SendTaskToExceptionsValue = "sendTaskToExceptions";       // На исправление
        public const string NothingToVerifyValue = "nothingToVerify";       // Нечего верифицировать

        public const string ConfirmedKey = "confirmed";
        public const string PostponedKey = "postponed";
        public const string CorrectedKey = "corrected";

        public const string ExpandImagePath = "Images/Expand.png";
        public const string CollapseImagePath = "Images/Collapse.png";

        public const int UpdateTimerInterval = 800;
        public const int GroupVerificationTableHorMargin = 10;
        public const int GroupVerificationTableVertMargin = 10;

        public const int EnterTimerIntervalInMilliSeconds = 500;
        public const int UpdateTicketIntervalInMinutes = 10;

        /// <summary>
        /// Идентификатор роли "Верификатор данных"
        /// </summary>
        public const int DataVerificatorRoleId = 2;
        #endregion

        #region Functions

        /// <summary>
        /// Shifts SymbolBitmapSize in steps of 10 pixels: TheSmallest 30, Smaller 40, Normal 50,
        /// Larger 60, TheLargest 70. Any other value fails the argument assertion, and 0 is
        /// returned only if that assertion lets execution continue.
        /// </summary>
        public static int GetFieldSymbolSize(VerificationSymbolSize size)
        {
            switch (size)
            {
                case VerificationSymbolSize.TheSmallest:
                    return SymbolBitmapSize - 20;

                case VerificationSymbolSize.Smaller:
                    return SymbolBitmapSize - 10;

                case VerificationSymbolSize.Normal:
                    return SymbolBitmapSize;

                case VerificationSymbolSize.Larger:
                    return SymbolBitmapSize + 10;

                case VerificationSymbolSize.TheLargest:
                    return SymbolBitmapSize + 20;

                default:
                    Assertions.ArgumentValid(false);
                    return 0;
            }
        }

        #endregion
    }
}
