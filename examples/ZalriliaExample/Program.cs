/*
 * Builds a gamer holding one potion and a level-3 Lion, makes the Lion the controller's active
 * monster, saves the gamer with archiving on, and prints the current and archived copies read
 * back. Asking for a name never saved then throws, and the handler prints the exception's
 * SourceMessage.
 */
using System;
using Zalrilia.Business;
using Zalrilia.Data;
using Zalrilia.Entities;
using Zalrilia.Entities.GamingData;
using Zalrilia.Entities.LaBoutique;
using Zalrilia.Entities.LesMonstres;
using ZENRIVAN.Framework;

namespace Zalrilia.Example
{
    /// <summary>
    /// Saves a gamer in the XML store, reads it back with its archive copy, then asks for an unknown one.
    /// </summary>
    class Program
    {
        static void Main(string[] args)
        {
            // Relative store paths are then resolved against the executable's folder rather than
            // the folder the program was launched from.
            Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory;

            Gamer gamer = new Gamer { Nom = "Ariane", Argent = 100, Inventaire = new Inventaire(), EquipeMonstres = new MonstresCollection() };
            gamer.Inventaire.Add(new ItemEnergie { Nom = "Potion", TypeElement = ElementType.Eau, TypeEffet = ElementEffetType.Guerison });
            Lion lion = new Lion { NivXP = 3, MonstreType = MonstreType.Feu };
            gamer.EquipeMonstres.Add(lion);

            GameController controller = new GameController { GameData = new GameData { Gamer = gamer } };
            controller.ChangerMonstreActif(lion);

            GamerDataDAC dac = new GamerDataDAC { ArchiveData = true };
            dac.Save(gamer);
            Afficher("Select", dac.Select(gamer.Nom));
            // The archive copy is looked up by the current yyyyMMddHH stamp, such as "2024030509".
            Afficher("SelectArchive", dac.SelectArchive(gamer.Nom, FNHelper.GetDateTimeToHourString()));

            try
            {
                dac.Select("Inconnu");
            }
            catch (XmlDACCreateFailedException ex)
            {
                Console.WriteLine("Unknown gamer: " + ex.SourceMessage);
            }
        }

        static void Afficher(string source, Gamer gamer)
        {
            Console.WriteLine("{0}: {1}, money {2}", source, gamer.Nom, gamer.Argent);
            foreach (ElementBase item in gamer.Inventaire)
                Console.WriteLine("  item {0} ({1})", item.Nom, item.TypeEffet);
            // CaractActuelle is recomputed on each read from NivXP, so the level-3 Lion prints
            // attack 55 + 4 × 3 = 67, as the tests expect.
            foreach (MonstreBase monstre in gamer.EquipeMonstres)
                Console.WriteLine("  monster {0} level {1}, attack {2}, {3}", monstre.Nom, monstre.NivXP, monstre.CaractActuelle.Attaque, monstre.Etat.EtatType);
        }
    }
}
