/*
 * Describes one typed input of a custom report: its name, prompt text, kind, current value,
 * default value and list of allowed values. The constructor maps the type argument to a
 * CustomReportParameterType and parses the textual default into a value of that kind, throwing a
 * localized ApplicationException with the parameter name when the text does not parse or the type
 * is not supported.
 */
using System;
using System.Xml.XPath;
using System.Xml.Serialization;

/// <summary>
/// XmlInclude of Int32 lets XmlSerializer write and read boxed integers held in the object-typed
/// Value and DefaultValue.
/// </summary>
[Serializable]
[XmlInclude(typeof(Int32))]
public class CustomReportParameter<T> : CustomReportParameterBase
{
    private const string NowToken = "now";

    private string prompt = "";

    public override string Prompt
    {
        get { return prompt; }
        set { prompt = value; }
    }

    private string name = "";
    public override string Name
    {
        get { return name; }
        set { name = value; }
    }

    private CustomReportParameterType type;
    public override CustomReportParameterType Type
    {
        get { return type; }
        set { type = value; }
    }

    private object _value;

    public override object Value
    {
        get { return _value; }
        set { _value = value; }
    }

    private object defaultValue;

    public override object DefaultValue
    {
        get { return defaultValue; }
        set { defaultValue = value; }
    }

    /// <summary>
    /// Starts as an empty array, so it can be enumerated without a null check.
    /// </summary>
    private PossibleValueItem[] possibleValueList = new PossibleValueItem[0];

    public override PossibleValueItem[] PossibleValueList
    {
        get { return possibleValueList; }
        set { possibleValueList = value; }
    }

    public CustomReportParameter(string _name, string _prompt, string _defaultValue)
    {
        name = _name;
        prompt = _prompt;

        // Only the nullable forms match, so T must be Int32?, DateTime? or string;
        // CustomReportParameter<int> falls through to the unknown-type exception.
        if (typeof(T) == typeof(Int32?))
        {
            type = CustomReportParameterType.Int;

            // A null or empty default leaves DefaultValue null, while text such as 12a throws.
            if (!String.IsNullOrEmpty(_defaultValue))
            {
                Int32 defInt;
                if (!int.TryParse(_defaultValue, out defInt))
                {
                    throw new ApplicationException(String.Format(ResourceHelper.LoadResString("MSG_ERR_CUSTOM_REPORT_XML_DEFAULT_INT"), _name));
                }

                defaultValue = defInt;
            }
        }
        else if (typeof(T) == typeof(DateTime?))
        {
            type = CustomReportParameterType.Date;

            if (!String.IsNullOrEmpty(_defaultValue))
            {
                if (_defaultValue.Equals(NowToken, StringComparison.InvariantCultureIgnoreCase))
                {
                    // The now token is resolved once, when the parameter is built, and not when
                    // the report runs.
                    defaultValue = DateTime.Now;
                }
                else
                {
                    DateTime defDate;
                    // Parsed with the current culture's date rules.
                    if (!DateTime.TryParse(_defaultValue, out defDate))
                    {
                        throw new ApplicationException(String.Format(ResourceHelper.LoadResString("MSG_ERR_CUSTOM_REPORT_XML_DEFAULT_DATE"), _name, NowToken));
                    }

                    defaultValue = defDate;
                }
            }
        }
        else if (typeof(T) == typeof(string))
        {
            type = CustomReportParameterType.String;
            // An empty default is stored as null, not as an empty string.
            if (!String.IsNullOrEmpty(_defaultValue))
            {
                defaultValue = _defaultValue;
            }
        }
        else throw new ApplicationException(String.Format(ResourceHelper.LoadResString("MSG_ERR_CUSTOM_REPORT_XML_UNKNOWN_PARAMETER_TYPE"), _name));
    }

    // Для Реализация поведения интерфейса XmlSerializable используется
    // рефлексия. Нужно произвести сериализацию с помощью стандартного
    // сериализатора.
    public CustomReportParameter()
    {
    }
}
