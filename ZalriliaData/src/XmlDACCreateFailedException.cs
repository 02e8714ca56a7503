/*
 * Raised when loading a stored record fails; the detail is kept in SourceMessage rather than in
 * Message.
 */
using System;

namespace Zalrilia.Data
{
    public class XmlDACCreateFailedException : System.Exception
    {
        public string SourceMessage { get; set; }

        public XmlDACCreateFailedException()
        {
        }

        public XmlDACCreateFailedException(string source)
        {
            SourceMessage = source;
        }
    }
}
