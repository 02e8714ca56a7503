using System;
using System.Configuration;

namespace Zalrilia.Data
{
    public class AppConfigurationDAC
    {
        static ZalriliaConfigurationContext config;
        
        /// <summary>
        /// Runs once on first use of the class; a failed read makes that first use throw, with the
        /// configuration error inside.
        /// </summary>
        static AppConfigurationDAC()
        {
            ReadSessionConfiguration();
        }
        
        public static ZalriliaConfigurationContext Config
        {
            get { return config; }
            set { config = value; }
        }
        
        public static void ReadSessionConfiguration()
        {
           
            // A configuration error is passed on with its own message and cause.
            try
            {
                config = new ZalriliaConfigurationContext(ConfigurationManager.AppSettings);
                
            }
            catch (Exception ex)
            {
                throw new ConfigurationErrorsException(ex.Message, ex);
            }

        }


    }
}
