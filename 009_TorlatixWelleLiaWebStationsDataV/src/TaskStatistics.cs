/*
 * Tracks how far a task's verification has progressed, in characters and in fields. Each Init
 * method subscribes to one object's state-change event and adds that object's weight to the
 * totals. Each handler then moves the weight out of the old state's bucket and into the new one
 * before raising StatisticsChanged. A group symbol weighs one character and no field. A checkmark
 * group weighs one character and one field. A context field weighs its initial uncertain count
 * plus one characters, and one field. Objects must be registered before their state changes, or
 * those changes are never counted.
 */
using System;
using System.Linq;

namespace Torlatix.WelleLia.WebStations.DataVerification
{
    public class TaskStatistics
    {
        private int _totalCharacterCount;
        private int _confirmedCharacterCount;
        private int _postponedCharacterCount;
        private int _correctedCharacterCount;

        private int _totalFieldCount;
        private int _confirmedFieldCount;
        private int _postponedFieldCount;

        public int TotalCharacterCount
        {
            get { return _totalCharacterCount; }
        }

        public int ConfirmedCharacterCount
        {
            get { return _confirmedCharacterCount; }
        }

        public int PostponedCharacterCount
        {
            get { return _postponedCharacterCount; }
        }

        public int CorrectedCharacterCount
        {
            get { return _correctedCharacterCount; }
        }

        /// <summary>
        /// Example: 5 fields with 2 done gives 2 &gt;= 4, false. Then 7 done of 40 characters is
        /// 17.5, rounded up to 18. A task with one field or none always reports 100. Otherwise
        /// there is at least one field, so the character total is at least one and the division is
        /// never by zero.
        /// </summary>
        public int ProgressPercentage
        {
            get
            {
                // Если осталось верифицировать одно поле, то его значение уже можно обработать (верифицировать)
                if (_confirmedFieldCount + _postponedFieldCount >= _totalFieldCount - 1)
                {
                    return 100;
                }

                int doneCharacters = _confirmedCharacterCount + _postponedCharacterCount + _correctedCharacterCount;
                // Capped at 99, so 100 comes only from the field condition above.
                return Math.Min(99, (int)Math.Ceiling(100 * (double)doneCharacters / _totalCharacterCount));
            }
        }

        public event EventHandler StatisticsChanged;

        public void InitStatisticsForGroupVerificationObject(GroupVerificationObject symbol)
        {
            symbol.VerificationObjectStateChanged += groupVerificationObjectStateChanged;

            // Group symbols add a character but no field, so they never move the field-based 100%
            // condition.
            _totalCharacterCount++;
        }

        public void InitStatisticsForCheckmarkVerificationObject(CheckmarkGroupObject checkmarkGroup)
        {
            checkmarkGroup.VerificationObjectStateChanged += checkmarkVerificationObjectStateChanged;

            _totalCharacterCount++;
            _totalFieldCount++;
        }

        public void InitStatisticsForContextVerificationObject(ContextVerificationObject field)
        {
            field.VerificationObjectStateChanged += contextVerificationObjectStateChanged;

            // The +1 gives a field with no uncertain characters a weight of one.
            _totalCharacterCount += field.InitialUncertainCharacterCount + 1;
            _totalFieldCount++;
        }

        void groupVerificationObjectStateChanged(object sender, ObjectStateChangedEventArgs e)
        {
            changeCharacters(e.OldState, -1);
            changeCharacters(e.NewState, 1);

            if (StatisticsChanged != null)
                StatisticsChanged(this, EventArgs.Empty);
        }

        void checkmarkVerificationObjectStateChanged(object sender, ObjectStateChangedEventArgs e)
        {
            changeCharacters(e.OldState, -1);
            changeCharacters(e.NewState, 1);

            changeFields(e.OldState, -1);
            changeFields(e.NewState, 1);

            if (StatisticsChanged != null)
                StatisticsChanged(this, EventArgs.Empty);
        }

        void contextVerificationObjectStateChanged(object sender, ObjectStateChangedEventArgs e)
        {
            var field = (ContextVerificationObject)sender;
            // The same weight is removed from the old state and added to the new one, so the total
            // moved always matches.
            changeCharacters(e.OldState, -field.InitialUncertainCharacterCount - 1);
            changeCharacters(e.NewState, field.InitialUncertainCharacterCount + 1);

            changeFields(e.OldState, -1);
            changeFields(e.NewState, 1);

            if (StatisticsChanged != null)
                StatisticsChanged(this, EventArgs.Empty);
        }

        /// <summary>
        /// Initial and any state not listed fall to default and change nothing. Example: a context
        /// field with 3 uncertain characters going from Initial to Confirmed adds 4 to confirmed
        /// and subtracts nothing.
        /// </summary>
        void changeCharacters(VerificationObjectState state, int characterCount)
        {
            switch (state)
            {
                default:
                    return;

                case VerificationObjectState.Confirmed:
                    _confirmedCharacterCount += characterCount;
                    break;
                case VerificationObjectState.Corrected:
                case VerificationObjectState.Deleted:
                    _correctedCharacterCount += characterCount;
                    break;
                case VerificationObjectState.Postponed:
                    _postponedCharacterCount += characterCount;
                    break;
            }
        }

        /// <summary>
        /// Fields count only as confirmed or postponed; a corrected or deleted field counts with
        /// the confirmed fields.
        /// </summary>
        void changeFields(VerificationObjectState state, int fieldCount)
        {
            // As with characters, Initial and any unlisted state leave the field counts unchanged.
            switch (state)
            {
                default:
                    return;

                case VerificationObjectState.Corrected:
                case VerificationObjectState.Deleted:
                case VerificationObjectState.Confirmed:
                    _confirmedFieldCount += fieldCount;
                    break;
                case VerificationObjectState.Postponed:
                    _postponedFieldCount += fieldCount;
                    break;
            }
        }
    }
}
