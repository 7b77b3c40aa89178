using System;
using System.Globalization;
using System.Linq;
using System.Windows.Forms;
using histo_inertiel;

// A form hosting the Histogramme control: histo [distribution] [v1;v2;...] [LSI LSS cible IMax]
static class HistoExample
{
    public static void Run(string[] args)
    {
        var histo = new Histogramme { Dock = DockStyle.Fill };
        var form = new Form { Text = "Histogramme", Width = 640, Height = 480 };
        form.Controls.Add(histo);
        // Load fills don with init()'s data, so the host sets its own once the form is shown.
        form.Shown += (s, e) =>
        {
            histo.don.type_de_distrib = args.Length > 1
                ? (Histogramme.type_distrib)Enum.Parse(typeof(Histogramme.type_distrib), args[1], true)
                : Histogramme.type_distrib.normale;
            if (args.Length > 2)
            {
                histo.don.Tableau = args[2].Split(';').Select(v => double.Parse(v, CultureInfo.InvariantCulture)).ToArray();
                histo.don.de = 0;
                histo.don.à = histo.don.Tableau.Length - 1;
            }
            if (args.Length > 6)
            {
                var l = args.Skip(3).Select(v => double.Parse(v, CultureInfo.InvariantCulture)).ToArray();
                histo.don.type_de_cote = Histogramme.TCote.cible;
                histo.don.LSI = l[0]; histo.don.LSS = l[1]; histo.don.cible = l[2]; histo.don.IMax = l[3];
            }
            histo.don.Nom = "Histogramme : " + histo.don.type_de_distrib;
            histo.statistique_descriptive();
        };
        Application.Run(form);
    }
}
