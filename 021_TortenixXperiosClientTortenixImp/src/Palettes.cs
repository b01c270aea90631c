/*
 * Supplies a shared, lazily built list of the two built-in palettes, each given a fixed Guid, a
 * name and five hex colour strings.
 */
using System;
using System.Collections.Generic;

namespace Tortenix.Xperios.Client.TortenixImpressions;

public class Palettes  
{
    private static List<IPaletteViewModel> m_List;
    public static List<IPaletteViewModel> List
    {
        get
        {
            // Built on the first read; later reads return the same instance, so a change made by
            // one caller is seen by all.
            if (m_List == null)
            {
                m_List = new List<IPaletteViewModel>
                {
                    new PaletteViewModel(Guid.Parse("{5C678BC1-E103-46FA-8A51-57E90BE4507C}"), "Default", "#FEFFFF", "#575757", "#2D2D2D", "#F6B21D", "#444545"),
                    new PaletteViewModel(Guid.Parse("{21C0D5D0-B433-448E-B199-A811D410420E}"), "Autumn", "#F6FFF8", "#EAF4F4", "#CCE3DE", "#A4C3B2", "#6B9080")
                };
            }
            return m_List;
        }
    }
}
