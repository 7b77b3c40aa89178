/// <summary>
/// Its type anchors the ResourceManager behind getString's translations.
/// </summary>
public class Traductions
{
    public Traductions()
    {
    }
}
