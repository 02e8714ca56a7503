/*
 * Stores and loads objects of type T as XML files, one file per record id, under a root folder
 * read from application configuration. Each subclass supplies an object's id and its main and
 * archive folder names. setData turns an id and folder into the target path, and both Save and the
 * Select methods go through it. Id and TargetXmlFullPath keep the values of the last call, so they
 * change with each call on the same instance.
 */
using ZENRIVAN.Framework;
using System;
using System.IO;
using System.Xml.Serialization;

namespace Zalrilia.Data
{
    public abstract class BaseXMLDAC<T>
    {
       

        /// <summary>
        /// Because it is static in a generic class, one copy exists per type argument T and is
        /// shared by all instances for that T.
        /// </summary>
        public static string xmlstoreroot = string.Empty;

        internal abstract String DefineXmlStoreTagDir();
        internal abstract String DefineXmlStoreArchiveTagDir();


        /* *******************************************************************************************
         * 
         * 
         * PROPRIETES ET CONSTRUCTEURS
         * 
         * 
         * ******************************************************************************************/
#region proprietes et constructeurs

        public string XmlStoreTagDir { get; set; }
        public string XmlStoreArchiveTagDir {get; set;}

        public void setXmlStoreTagDirectories(String xmlStoreTagdir, String xmlStoreArchiveTagdir ) {
            XmlStoreArchiveTagDir = xmlStoreArchiveTagdir;
            XmlStoreTagDir = xmlStoreTagdir;
        }

        public String Xmlstoreroot
        {
            get { return BaseXMLDAC<T>.xmlstoreroot; }
            private set { BaseXMLDAC<T>.xmlstoreroot = value; }
        }

        static BaseXMLDAC()
        {
            // Runs once per closed type T, before its first use; a configuration failure here
            // surfaces as a TypeInitializationException on that first use.
            InitConfig();
        }

        /// <summary>
        /// A failed configuration read is rethrown as ConfigurationErrorsException, with the
        /// message of the error at its root.
        /// </summary>
        private static void InitConfig()
        {
            try
            {
                BaseXMLDAC<T>.xmlstoreroot = AppConfigurationDAC.Config.Xmlstoreroot;

            }
            catch (Exception ex)
            {
                Console.WriteLine("Probably config not ok.");
                throw new System.Configuration.ConfigurationErrorsException(ex.GetBaseException().Message, ex);
            }
        }


        public BaseXMLDAC()
        {
            // The root is read again only while it is still empty; then the subclass default
            // folder names are applied.
            if (Xmlstoreroot== String.Empty) InitConfig();
            // The abstract folder methods run before any subclass constructor body, so overrides
            // must not rely on subclass fields.
            SetXmlStoreTags();

        }

        void SetXmlStoreTags()
        {
            setXmlStoreTagDirectories(DefineXmlStoreTagDir(), DefineXmlStoreArchiveTagDir());
        }
        

        /// <summary>
        /// setData cleans the id again and fixes the target path.
        /// </summary>
        public BaseXMLDAC(T t, String tagdir) : this()
        {
            Id = MakeIdString(t);
            setData(Id, tagdir);
        }

        public BaseXMLDAC(String id, String tagdir) : this()
        {
            setData(id, tagdir);

        }
        /// <summary>
        /// The default constructor runs first, so the folders given here replace the subclass
        /// defaults.
        /// </summary>
        public BaseXMLDAC(String id, String tagdir, String xmlStoreTagDir, String xmlStoreArchiveTagDir) : this(id,tagdir)
        {
            setXmlStoreTagDirectories(xmlStoreTagDir, xmlStoreArchiveTagDir);

        }
        
        
   
 #endregion

        public T Select(String id)
        {
            return CreateFromXml(id, XmlStoreTagDir);
        }
        /// <summary>
        /// The timestamp becomes a subfolder of the archive folder and goes through setData like
        /// any other folder name.
        /// </summary>
        public T SelectArchive(String id, String timestamp)
        {
            return CreateFromXml(id, XmlStoreArchiveTagDir + "/" + timestamp);
        }

       

        public T Select(String id, String tagdir)
        {
            return CreateFromXml(id, tagdir);
        }

        internal T CreateFromXml(String id, String tagdir)
        {
                // Id and TargetXmlFullPath are updated even when the read below fails.
                setData(id, tagdir);
            try
            {
                return CreateFromXml(TargetXmlFullPath);
            }
            catch (Exception e)
            {
                Console.WriteLine("Failed reading from XML - " + e.Message);
                // The failing path and the original message are kept in SourceMessage.
                throw new XmlDACCreateFailedException(TargetXmlFullPath + " ( " + e.Message  + " ) ");
            }
        }

        /// <summary>
        /// Creates an instance of the requested object from the specified XML file.
        /// </summary>
        internal static T CreateFromXml(String xmlFile)
        {
            // Reading uses the declared type T, while Save writes with the object's runtime type.
            XmlSerializer xSerializer = new XmlSerializer(typeof(T));

            using (var sreader = File.OpenText(xmlFile))
            {
                return (T)xSerializer.Deserialize(sreader);
            }
        }

        public bool ArchiveData { get; set; }

        /* *******************************************************************************************
         * 
         * 
         * MID LEVEL METHODES : PUBLIC
         * 
         * 
         * ******************************************************************************************/
        #region midlevel public

        public void Save(T t)
        {
            Save(t, XmlStoreTagDir);
            // ArchiveData is false unless it is set, so by default only the main copy is written.
            if (ArchiveData) SaveArchive(t);
        }

        public void SaveArchive(T t)
        {
            // Saves that get the same string from this helper overwrite the same archive file.
            SaveArchive(t, FNHelper.GetDateTimeToHourString());
        }

        public void SaveArchive(T t, String archiveSubdir)
        {
            Save(t, XmlStoreArchiveTagDir + "/" + archiveSubdir);
           
        }

        public void Save(T t, String tagdir)
        {

            // A null t fails in SetPath or GetType before any folder or file is touched.
            SetPath(t, tagdir);

            XmlSerializer xSerializer = new XmlSerializer(t.GetType());

            try
            {
                FileInfo finfo = new FileInfo(TargetXmlFullPath);
                // Creates every missing folder on the path and leaves existing ones alone.
                Directory.CreateDirectory(finfo.Directory.FullName);
                // File.Create truncates an existing file, so a save replaces the previous record
                // with the same id.
                // The stream is closed even when serialization throws.
                using (FileStream fs = File.Create(TargetXmlFullPath))
                {
                    // Saving the file
                    xSerializer.Serialize(fs, t);
                }
            }
            catch (Exception ex)
            {
                throw new Exception(ex.Message, ex);
            }
        }
        #endregion

        #region mid-level internal

        internal virtual void SetId(T t)
        {
            Id = MakeIdString(t);
        }

        public String Id { get; internal set; }

        internal virtual void SetPath(T t, String tagdir)
        {
            SetId(t);
            TargetXmlFullPath = setData(Id, tagdir);
        }

        internal String TargetXmlFullPath { get; set; }
        String TargetFileStoreDirectory { get; set; }

        public abstract String MakeIdString(T t);

        internal virtual String setData(String id, String tagdir)
        {

            // Both parts are cleaned and then joined with '/': root "C:/store", folder "gamerdata"
            // and id "Bob" give "C:/store/gamerdata/Bob.xml" when cleaning leaves them unchanged.
            tagdir = FNHelper.CreateCleanFileName(tagdir, "-");
            this.Id = FNHelper.CreateCleanFileName(id, "-");
            TargetFileStoreDirectory = Xmlstoreroot + "/" + tagdir;
            TargetXmlFullPath = TargetFileStoreDirectory + "/" + Id + ".xml";

            return TargetXmlFullPath;
        }
        #endregion



        public abstract bool SetReturnDoWeArchiveData();



    }

}
