/*
 * Collects the errors that a `DocumentXmlParser` reports, obtaining them once at construction. It
 * exposes them for enumeration and through `HasErrors`, which is true whenever at least one error
 * exists.
 */
using System.Collections;
using System.Collections.Generic;

namespace Torlatix.WelleLia.WebStations.Verification
{
  public class Errors : IEnumerable<Error>
  {
    public bool HasErrors
    {
      get { return _errors.Count > 0; }
    }

    public Errors(DocumentXmlParser parser)
    {
      _errors = parser.CreateErrors();
    }

    public IEnumerator<Error> GetEnumerator()
    {
      return _errors.GetEnumerator();
    }

    System.Collections.IEnumerator IEnumerable.GetEnumerator()
    {
      return _errors.GetEnumerator();
    }

    private List<Error> _errors;
  }
}
