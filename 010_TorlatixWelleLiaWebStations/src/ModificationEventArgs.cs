using System;

namespace Torlatix.WelleLia.WebStations
{
    /// <summary>
    /// Класс для описания события, при котором данные изменены.
    /// </summary>
    public class ModificationEventArgs<T> : EventArgs
    {
        // Сохраняем как типизированную версию.
        private T _oldValue;
        private T _newValue;

        ///<summary>
        ///Создает новый класс ModificationEventArgs для указанных свойств.
        ///</summary>
        ///<param name="oldValue">Старое значение свойства.</param>
        ///<param name="newValue">Новое значение свойства.</param>
        public ModificationEventArgs(T oldValue, T newValue)
        {
            _oldValue = oldValue;
            _newValue = newValue;
        }

        ///<summary>
        ///Возвращает старое значение свойства.
        ///</summary>
        public T OldValue
        {
            get { return _oldValue; }
        }

        ///<summary>
        ///Возвращает новое значение свойства.
        ///</summary>
        public T NewValue
        {
            get { return _newValue; }
        }
    }
}
