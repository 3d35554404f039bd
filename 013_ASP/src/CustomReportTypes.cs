/*
 * Serializable enums for report parameter kinds and report types; ADOQuery is simply another name
 * for DataSetReport (0).
 */
using System;

[Serializable]
public enum CustomReportParameterType
{
    Int = 0,
    String = 1,
    Date = 2
}

[Serializable]
public enum CustomReportType
{
    DataSetReport = 0,
    CrystalReportQuery = 1,
    ADOQuery = DataSetReport
}
