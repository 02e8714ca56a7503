/*
 * Reads the XML store root from a name-value collection and requires it to be present and not
 * blank.
 */
namespace Zalrilia.Data {
    using System;
    using System.Collections.Specialized;

    
    public class ZalriliaConfigurationContext {

        string mXmlstoreroot;

        public string Xmlstoreroot {
            get { return mXmlstoreroot; }
        }


        public ZalriliaConfigurationContext(NameValueCollection args) {

            

            mXmlstoreroot = GetRequiredArgument(args, "xmlstoreroot");

           

        }



       
        /// <summary>
        /// Returns the value trimmed: " C:/data " becomes "C:/data". A value that is missing, empty
        /// or only whitespace throws, since "  " trims to "".
        /// </summary>
        string GetRequiredArgument(NameValueCollection args, string sArgumentName) {
            string s = args[sArgumentName];

            if (!string.IsNullOrEmpty(s)) {
                s = s.Trim();
            }

            if (string.IsNullOrEmpty(s)) {
                throw new Exception(string.Format("Please provide {0} in configuration file", sArgumentName));
            }

            return s;
        }



    }
}
