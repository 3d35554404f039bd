/*
 * Wraps the list of errors that a DocumentXmlParser builds, taken once in the constructor, and
 * exposes it for enumeration along with HasErrors, which is true when at least one error exists.
 */
using System.Collections;
using System.Collections.Generic;

namespace Torlatix.WelleLia.WebStations.Verification
{
    public class Errors : IEnumerable<Error>
    {
        private List<Error> _errors; 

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

        IEnumerator IEnumerable.GetEnumerator()
        {
            return _errors.GetEnumerator();
        }
    }
}
