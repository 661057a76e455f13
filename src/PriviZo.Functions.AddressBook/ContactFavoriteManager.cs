using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Xml.Serialization;

namespace PriviZo.Functions.AddressBook
{
    /// <summary>
    /// The favourite contacts, kept as ContactFavorite rows in an XML file (by default
    /// AddressBook/ContactFavorites.xml in the user's application data folder).
    /// </summary>
    public class ContactFavoriteManager
    {
        private static readonly XmlSerializer serializer = new XmlSerializer(typeof(List<ContactFavorite>));
        private readonly string file;

        public ContactFavoriteManager()
            : this(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "AddressBook", "ContactFavorites.xml"))
        {
        }

        public ContactFavoriteManager(string file)
        {
            this.file = file;
        }

        /// <summary>The rows in the file; none when there is no file.</summary>
        public List<ContactFavorite> Load()
        {
            if (!File.Exists(file))
            {
                return new List<ContactFavorite>();
            }
            using (Stream stream = File.OpenRead(file))
            {
                return (List<ContactFavorite>)serializer.Deserialize(stream);
            }
        }

        public bool IsFavorite(int contactId)
        {
            return Load().Exists(f => f.ABIdentifier == contactId);
        }

        /// <summary>Adds the row under a new favourite id (ABUid), one above the highest.</summary>
        public void Add(ContactFavorite favorite)
        {
            List<ContactFavorite> favorites = Load();
            favorite.ABUid = favorites.Count == 0 ? 1 : favorites.Max(f => f.ABUid) + 1;
            favorites.Add(favorite);
            Save(favorites);
        }

        /// <summary>Removes the contact's rows.</summary>
        public void Remove(int contactId)
        {
            List<ContactFavorite> favorites = Load();
            favorites.RemoveAll(f => f.ABIdentifier == contactId);
            Save(favorites);
        }

        private void Save(List<ContactFavorite> favorites)
        {
            Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(file)));
            using (Stream stream = File.Create(file))
            {
                serializer.Serialize(stream, favorites);
            }
        }
    }
}
