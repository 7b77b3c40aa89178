/*
 * Shows a message in a fixed, always-on-top window centred on screen, with an OK button that
 * closes it with DialogResult.OK.
 */
using System.Drawing;
using System.Windows.Forms;

/// <summary>
/// Affiche un message avec un bouton OK.
/// </summary>
public class InformationPopUp : Form
{
    public InformationPopUp(string message)
    {
        Text = "Information";
        FormBorderStyle = FormBorderStyle.FixedToolWindow;
        StartPosition = FormStartPosition.CenterScreen;
        TopMost = true;
        ClientSize = new Size(380, 100);
        // The window keeps its 380 by 100 size whatever the length of the message.
        Controls.Add(new Label { Text = message, Location = new Point(10, 10), Size = new Size(360, 45) });
        Button ok = new Button { Text = "OK", DialogResult = DialogResult.OK, Location = new Point(150, 62) };
        Controls.Add(ok);
        AcceptButton = ok;
    }
}
