using System;
using System.Xml.Linq;

namespace Torlatix.WelleLia.WebStations.Verification
{
	/// <summary>
	/// Содержит аргументы событий успешной или неудачной загрузки XML-документа с сервера.
	/// </summary>
	public class XmlFileLoadedEventArgs : RequestCompletedEventArgs
	{
		/// <summary>
		/// Holds null when the load failed; callers read it only after checking success on the base
		/// arguments.
		/// </summary>
		private readonly XDocument _fileXml;


		/// <summary>
		/// Инициализирует новый экземпляр класса <see cref="XmlFileLoadedEventArgs"/> при успешном завершении.
		/// </summary>
		/// <param name="fileXml">Загруженный с сервера XML-документ.</param>
		/// <param name="error">Ошибка, произошедшая при загрузке документа.</param>
		public XmlFileLoadedEventArgs(XDocument fileXml, Exception error)
			: base(error)
		{
			// The document and the error are stored independently, so a failed load passes a null
			// document with the error.
			_fileXml = fileXml;
		}


		/// <summary>
		/// Возвращает загруженный с сервера XML-документ.
		/// </summary>
		public XDocument FileXml
		{
			get { return _fileXml; }
		}
	}
}
