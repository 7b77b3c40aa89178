/*
 * Lets the user edit the address attribute of each endpoint under system.serviceModel/client in
 * the exe's config file, with one labelled text box per endpoint, and writes the addresses back
 * when Enregistrer is clicked. The constructor loads the document and builds the endpoint list,
 * and the click handler pairs endpoints[i] with adresses[i] by index, so both lists must stay in
 * the same order.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using System.Xml.Linq;

/// <summary>
/// Modifie l'adresse des points d'accès du serveur de licences (system.serviceModel/client de la
/// config de l'exe). Rend DialogResult.OK une fois l'adresse enregistrée.
/// </summary>
public class EndpointPopUp : Form
{
    private readonly string configPath = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile;
    private readonly XDocument doc;
    private readonly List<XElement> endpoints = new List<XElement>();
    private readonly List<TextBox> adresses = new List<TextBox>();

    public EndpointPopUp()
    {
        Text = "Adresse du serveur de licences";
        FormBorderStyle = FormBorderStyle.FixedToolWindow;
        StartPosition = FormStartPosition.CenterScreen;
        TopMost = true;
        try
        {
            doc = XDocument.Load(configPath);
            // If the file cannot be read, endpoints keeps its empty initial list, so the form
            // shows only the two buttons.
            endpoints = doc.Root.Elements("system.serviceModel").Elements("client").Elements("endpoint").ToList();
        }
        catch (Exception)
        {
        }
        // Each endpoint takes 50 pixels, with its label at y and its text box at y + 20. With two
        // endpoints, the buttons land at y = 110 and the client area is 500 by 150.
        int y = 10;
        foreach (XElement endpoint in endpoints)
        {
            Controls.Add(new Label { Text = (string)endpoint.Attribute("name"), Location = new Point(10, y), AutoSize = true });
            TextBox adresse = new TextBox { Text = (string)endpoint.Attribute("address"), Location = new Point(10, y + 20), Width = 480 };
            adresses.Add(adresse);
            Controls.Add(adresse);
            y += 50;
        }
        Button enregistrer = new Button { Text = "Enregistrer", Location = new Point(10, y), Width = 100 };
        enregistrer.Click += Enregistrer_Click;
        // Annuler closes the form through its DialogResult alone, and no file is written.
        Button annuler = new Button { Text = "Annuler", DialogResult = DialogResult.Cancel, Location = new Point(120, y), Width = 100 };
        Controls.Add(enregistrer);
        Controls.Add(annuler);
        AcceptButton = enregistrer;
        CancelButton = annuler;
        ClientSize = new Size(500, y + 40);
    }

    private void Enregistrer_Click(object sender, EventArgs e)
    {
        try
        {
            for (int i = 0; i < endpoints.Count; i++)
                endpoints[i].SetAttributeValue("address", adresses[i].Text);
            // DialogResult is set only after Save succeeds, so a failed write leaves the form open
            // with the edits still in the boxes.
            doc.Save(configPath);
            DialogResult = DialogResult.OK;
        }
        catch (Exception)
        {
            // Any exception, for example a config file in a folder the user cannot write, is
            // reported as a need to run in admin mode.
            MessageBox.Show("Lancer Ixsato en mode admin pour enregistrer les modifications", "Attention", MessageBoxButtons.OK);
        }
    }
}
