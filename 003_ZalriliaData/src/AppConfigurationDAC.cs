using System;
using System.Configuration;

namespace Zalrilia.Data
{
    public class AppConfigurationDAC
    {
        static ZalriliaConfigurationContext config;
        
        /// <summary>
        /// Runs once on first use of the class; a failed read leaves Config null instead of
        /// throwing.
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
           
            // Any configuration error is swallowed here, so callers must cope with a null Config.
            try
            {
                config = new ZalriliaConfigurationContext(ConfigurationManager.AppSettings);
                
            }
            catch (Exception )
            {
                
            }

        }


    }
}
