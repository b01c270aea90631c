/*
 * Builds a shared static list of two palettes on the first read of List, each palette given a
 * Guid, a name and five colour strings. Every later read returns that same list instance, so
 * changes made to it are seen by all callers.
 */
using System;
using System.Collections.Generic;

namespace Tortenix.Xperios.ClientServices.TortenixImpressions
{
    public class Palettes
    {
        private static List<IPaletteViewModel> m_List;

        public static List<IPaletteViewModel> List
        {
            get
            {
                if (m_List == null)
                {
                    m_List = new List<IPaletteViewModel>
                    {
                        new PaletteViewModel(new Guid("{5C678BC1-E103-46FA-8A51-57E90BE4507C}"), "Default", "#FEFFFF", "#575757", "#2D2D2D", "#F6B21D", "#444545"),
                        new PaletteViewModel(new Guid("{21C0D5D0-B433-448E-B199-A811D410420E}"), "Autumn", "#F6FFF8", "#EAF4F4", "#CCE3DE", "#A4C3B2", "#6B9080"),
                    };
                }

                return m_List;
            }
        }
    }
}
