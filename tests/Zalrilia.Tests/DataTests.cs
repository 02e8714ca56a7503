/*
 * Round-trips a gamer through the XML store and its archive copy, and checks the exception raised
 * for an unknown gamer. It also checks that the store root key is refused when missing or blank,
 * and pins the date and file-name strings FNHelper builds against worked inputs.
 */
using System;
using System.Collections.Specialized;
using System.Linq;
using System.Text.RegularExpressions;
using Xunit;
using Zalrilia.Data;
using Zalrilia.Entities;
using Zalrilia.Entities.LaBoutique;
using Zalrilia.Entities.LesMonstres;
using ZENRIVAN.Framework;

namespace Zalrilia.Tests
{
    public class DataTests
    {
        static Gamer NouveauGamer(string nom)
        {
            Gamer gamer = new Gamer { Nom = nom, Argent = 250, Inventaire = new Inventaire(), EquipeMonstres = new MonstresCollection() };
            ItemEnergie potion = new ItemEnergie { Nom = "Potion", TypeElement = ElementType.Eau, TypeEffet = ElementEffetType.Guerison };
            gamer.Inventaire.Add(potion);
            gamer.EquipeMonstres.Add(new Lion { NivXP = 3, MonstreType = MonstreType.Feu });
            return gamer;
        }

        [Fact]
        public void GamerIsSavedAndReadBackWithItsArchiveCopy()
        {
            GamerDataDAC dac = new GamerDataDAC { ArchiveData = true };
            dac.Save(NouveauGamer("Sauvegarde"));

            // The current file and the archive copy, found by the current hour stamp, must both
            // pass the same checks.
            foreach (Gamer lu in new[] { dac.Select("Sauvegarde"), dac.SelectArchive("Sauvegarde", FNHelper.GetDateTimeToHourString()) })
            {
                Assert.Equal("Sauvegarde", lu.Nom);
                Assert.Equal(250, lu.Argent);
                ElementBase item = lu.Inventaire.Single();
                Assert.IsType<ItemEnergie>(item);
                Assert.Equal("Potion", item.Nom);
                Assert.Equal(ElementEffetType.Guerison, item.TypeEffet);
                MonstreBase lion = lu.EquipeMonstres.Single();
                // MonstreBase lists Lion in XmlInclude, which lets the serializer write and
                // restore the derived type instead of the base type.
                Assert.IsType<Lion>(lion);
                Assert.Equal(3, lion.NivXP);
                // Current stats are recomputed from the restored level: 55 + 4 × 3 = 67.
                Assert.Equal(67, lion.CaractActuelle.Attaque);
                Assert.Equal(MonstreEtatType.Vivant, lion.Etat.EtatType);
            }
        }

        [Fact]
        public void UnknownGamerThrowsWithThePathInSourceMessage()
        {
            XmlDACCreateFailedException ex = Assert.Throws<XmlDACCreateFailedException>(() => new GamerDataDAC().Select("Inconnu"));

            // The message carries the relative path of the file that was looked for.
            Assert.Contains("gamerdata/Inconnu.xml", ex.SourceMessage);
        }

        [Fact]
        public void MissingOrBlankStoreRootIsRefusedNamingTheKey()
        {
            NameValueCollection blank = new NameValueCollection { { "xmlstoreroot", "  " } };

            // ThrowsAny accepts any exception type, so only the message naming the key is checked,
            // both for an absent key and for a whitespace-only value.
            Assert.Contains("xmlstoreroot", Assert.ThrowsAny<Exception>(() => new ZalriliaConfigurationContext(new NameValueCollection())).Message);
            Assert.Contains("xmlstoreroot", Assert.ThrowsAny<Exception>(() => new ZalriliaConfigurationContext(blank)).Message);
            // The accepted value is trimmed, so " store " becomes "store".
            Assert.Equal("store", new ZalriliaConfigurationContext(new NameValueCollection { { "xmlstoreroot", " store " } }).Xmlstoreroot);
        }

        [Fact]
        public void FileNameAndDatePatterns()
        {
            // Seconds are dropped and single digits are padded, so 5 March 2024 at 9:07:04 gives
            // "202403050907".
            Assert.Equal("202403050907", FNHelper.GetSpecificDateTimeJustMinutesString(new DateTime(2024, 3, 5, 9, 7, 4)));
            Assert.Matches(@"^\d{10}$", FNHelper.GetDateTimeToHourString());
            Assert.Matches(@"^\d{14}$", FNHelper.GetDateTimeString());
            // The leading dot of ".txt" is removed, and the GUID keeps its dashes, giving 36
            // lowercase hex and dash characters.
            Assert.Matches(@"^log_\d{14}_[0-9a-f-]{36}\.txt$", FNHelper.GetFNPatternSuffixDTGuid("log", ".txt"));
            // The four-argument overload prefixes the directory and strips the dashes from the
            // GUID, leaving 32 hex digits.
            Assert.Matches(@"^dir/log#\d{14}#[0-9a-f]{32}\.xml$", FNHelper.GetFNPatternSuffixDTGuid("dir", "log", "xml", "#"));
            Assert.Equal("a_b_c_d_e_f_g", FNHelper.CreateCleanFileName(@"a-b/c\d e;f,g", "_"));
            // A null source makes Replace throw, and CreateCleanFileName turns that into an empty
            // string.
            Assert.Equal(string.Empty, FNHelper.CreateCleanFileName(null, "_"));
        }
    }
}
