using System;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Xml.Linq;

namespace LibLorbeto.SJMail
{
    /// <summary>
    /// The mail server accounts, kept in MailServers.xml in the data folder. Passwords are stored
    /// encrypted.
    /// </summary>
    public class clsAccounts
    {
        private readonly string mFilename;
        private readonly LibLorbeto.clsCollection<clsServer> mServers = new LibLorbeto.clsCollection<clsServer>();

        /// <summary>
        /// The store the program creates becomes modGlobals.cSMTPServers, which the mail menus use.
        /// </summary>
        public clsAccounts(string DataPath)
        {
            mFilename = Path.Combine(DataPath, "MailServers.xml");
            modGlobals.cSMTPServers = this;
        }

        /// <summary>
        /// Reads the servers from the file; with no file there are none.
        /// </summary>
        public void LoadAccounts()
        {
            mServers.Clear();
            if (!File.Exists(mFilename)) return;
            clsDecrypt decrypt = new clsDecrypt();
            foreach (XElement e in XDocument.Load(mFilename).Root.Elements("Server"))
            {
                mServers.Add(new clsServer
                {
                    Title = (string)e.Element("Title") ?? "",
                    Address = (string)e.Element("Address") ?? "",
                    Port = (int?)e.Element("Port") ?? 0,
                    Username = (string)e.Element("Username") ?? "",
                    Password = decrypt.DecryptWithUnwrap((string)e.Element("Password") ?? ""),
                    SSLRqd = (bool?)e.Element("SSLRqd") ?? false,
                    AuthorisationRqd = (bool?)e.Element("AuthorisationRqd") ?? false,
                    DeleteOnRetrieve = (bool?)e.Element("DeleteOnRetrieve") ?? false,
                    StopAtLast = (bool?)e.Element("StopAtLast") ?? false
                });
            }
        }

        /// <summary>
        /// Positions start at 1.
        /// </summary>
        public LibLorbeto.clsCollection<clsServer> Servers
        {
            get { return mServers; }
        }

        /// <summary>
        /// Adds Server, or puts it in the place of the stored server with the same title. A server
        /// already in the store (edited in place) stays where it is.
        /// </summary>
        public void AddReplace(clsServer Server)
        {
            for (int i = 1; i <= mServers.Count(); i++)
            {
                if (ReferenceEquals(mServers[i], Server)) return;
                if (mServers[i].Title == Server.Title)
                {
                    mServers.Remove(i);
                    mServers.Add(Server, null, i);
                    return;
                }
            }
            mServers.Add(Server);
        }

        public void SaveServers()
        {
            clsEncrypt encrypt = new clsEncrypt();
            new XDocument(new XElement("Servers", mServers.Select(s => new XElement("Server",
                new XElement("Title", s.Title),
                new XElement("Address", s.Address),
                new XElement("Port", s.Port),
                new XElement("Username", s.Username),
                new XElement("Password", encrypt.EncryptThenWrap(s.Password)),
                new XElement("SSLRqd", s.SSLRqd),
                new XElement("AuthorisationRqd", s.AuthorisationRqd),
                new XElement("DeleteOnRetrieve", s.DeleteOnRetrieve),
                new XElement("StopAtLast", s.StopAtLast))))).Save(mFilename);
        }
    }
}
