/*
 * Holds one rule-verification result: its criticality, rule type and message, plus the document
 * fields involved. Those fields are split into a context field, the field to focus and the full
 * list of error fields. The constructor asserts that the message and every path argument are
 * non-null.
 */
using System;
using System.Collections.Generic;

namespace Torlatix.WelleLia.WebStations.Verification
{
  /// <summary>
  /// Represents the result of rules verification for document
  /// </summary>
  public class Error
  {
    private RuleErrorCriticality _criticality;
    private RuleType _type;
    private string _message;
    private DocumentFieldPath _contextFieldPath;
    private DocumentFieldPath _focusedFieldPath;
    private List<DocumentFieldPath> _errorFieldPaths;

    public RuleErrorCriticality Criticality
    {
      get
      {
        return _criticality;
      }
    }

    public RuleType Type
    {
      get
      {
        return _type;
      }
    }

    public string Message
    {
      get
      {
        return _message;
      }
    }

    public DocumentFieldPath ContextFieldPath
    {
      get
      {
        return _contextFieldPath;
      }
    }

    public DocumentFieldPath FocusedFieldPath
    {
      get
      {
        return _focusedFieldPath;
      }
    }

    public IEnumerable<DocumentFieldPath> ErrorFieldPaths 
    { 
      get
      {
        return _errorFieldPaths;
      }
    }

    public Error( RuleErrorCriticality criticality, RuleType type, string message, DocumentFieldPath contextFieldPath, DocumentFieldPath focusedFieldPath,
      IEnumerable<DocumentFieldPath> errorFieldPaths )
    {
      _criticality = criticality;
      _type = type;
      Assertions.ArgumentNotNull( message != null );
      _message = message;
      Assertions.ArgumentNotNull( contextFieldPath != null );
      _contextFieldPath = contextFieldPath;
      Assertions.ArgumentNotNull( focusedFieldPath != null );
      _focusedFieldPath = focusedFieldPath;
      Assertions.ArgumentNotNull( errorFieldPaths != null );
      // The sequence is copied into a new list, so later changes to the caller's collection do not
      // alter this error; the path objects themselves are shared.
      _errorFieldPaths = new List<DocumentFieldPath>( errorFieldPaths );
    }
  }
}
