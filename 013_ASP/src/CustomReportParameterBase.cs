using System;
using System.Xml.Serialization;

/// <summary>
/// A parameter of a custom report, whatever its value type (CustomReportParameter&lt;T&gt;). The
/// report travels to CustomReportShow.aspx as XML (Utility.ObjectToXmlString), so the serializer is
/// told the parameter types CustomReportHelper makes.
/// </summary>
[Serializable]
[XmlInclude(typeof(CustomReportParameter<int?>))]
[XmlInclude(typeof(CustomReportParameter<string>))]
[XmlInclude(typeof(CustomReportParameter<DateTime?>))]
public abstract class CustomReportParameterBase
{
    public abstract string Name { get; set; }
    public abstract CustomReportParameterType Type { get; set; }
    public abstract object Value { get; set; }
    public abstract string Prompt { get; set; }
    public abstract object DefaultValue { get; set; }
    public abstract PossibleValueItem[] PossibleValueList { get; set; }
}

/// <summary>
/// One entry of a custom report parameter's list of possible values.
/// </summary>
[Serializable]
public class PossibleValueItem
{
    public PossibleValueItem()
    {
    }

    public PossibleValueItem(object key, string displayValue)
    {
        Key = key;
        DisplayValue = displayValue;
    }

    public object Key { get; set; }
    public string DisplayValue { get; set; }
}
